' Builds the status-line summary, deletes and edits items, and drives the category and sub
' category combo boxes for the main form's item grids. Each grid shows rows of a DataTable, and
' rows are matched to that table by the ID in column 0. Show_Summary gets a default-currency
' subtotal from SubTotal and the date span of the selected rows from Determine_MinMaxDate_SelGrid,
' then writes a language-dependent text into a label. After an item is removed or edited, the
' evaluation form, when it exists, is refreshed by updating its data, then its legend, then its
' chart. The category helpers fill cmbCategory from the income, fixed or variable array chosen by
' the radio buttons, fill cmbSubCategory from the selected category's "break"-terminated list, and
' suggest a default amount from the category's DefVal array.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Update evaluation"
    ' ******** Update evaluation
    Private Sub Show_Summary(ByRef GridView As DataGridView, ByRef LabelRem As Label)
        ' Receives the subtotal of the selected rows in the default currency. Any value of -1 or
        ' lower is treated further down as a currency error, not as a sum.
        Dim SumAmount As Double
        ' MinDate and MaxDate receive the earliest and latest dates among the selected rows. When
        ' they are equal, only one date is printed instead of a range.
        Dim MinDate As DateTime
        Dim MaxDate As DateTime
        ' Used only to measure the text width, so the label can be shortened when the text does
        ' not fit.
        Dim tmpGraphics As Drawing.Graphics
        Dim SepPosition As Integer
        ' Mono clears the grids' selection while the closed form is disposed, after the labels.
        If Disposing Then Exit Sub
        ' The Graphics object always comes from lblTabIncSummary, even when LabelRem is another
        ' label. Only the font passed to MeasureString affects the width, and that font is
        ' LabelRem's.
        tmpGraphics = lblTabIncSummary.CreateGraphics
        ' -1 means no "/" separator has been found yet.
        SepPosition = -1

        ' *** Determine sub total (values in default currency)
        SubTotal(GridView, SumAmount)

        ' *** Determine first and last date of selected items
        Determine_MinMaxDate_SelGrid(GridView, MinDate, MaxDate)

        ' *** Check if entries are selected (Row.selected true), the amount can be determined (default currency) and summarize
        If GridView.SelectedRows.Count > 0 Then
            ' Only subtotals above -1 are printed. A SubTotal result of -1 or lower takes the
            ' currency-error branch in the Else part.
            If SumAmount > -1 Then
                ' Each language picks one of three cases: exactly one row, several rows sharing
                ' one date, or several rows spanning dates. Inside each case, the test on
                ' MainStartDate and MainEndDate chooses between "from X" for a single-day period
                ' and "from X until Y" for a range. Example: three rows dated D1, D1 and D2 give
                ' MinDate D1 and MaxDate D2, so the "D1 - D2" form is used.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        ' *** All deliveries have the same day ..1 and +1 item is selected 
                        If GridView.SelectedRows.Count = 1 Then
                            If MainStartDate = MainEndDate Then
                                ' The texts are split into segments by " / ". The first segment,
                                ' the loaded period, is the one dropped later when the text is too
                                ' wide for the label.
                                LabelRem.Text = "Daten vom " & Format(MainStartDate, "Short Date") & "   /...1 Eintrag selektiert   /   Datum: " & Format(MinDate, "Short Date") & "   /   Zwischensumme: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Daten von " & Format(MainStartDate, "Short Date") & " bis " & Format(MainEndDate, "Short Date") & "   /...1 Eintrag selektiert   /   Datum: " & Format(MinDate, "Short Date") & "   /   Zwischensumme: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                            ' *** All deliveries have the same day ...+1 items are selected
                        ElseIf MinDate = MaxDate Then
                            If MainStartDate = MainEndDate Then
                                LabelRem.Text = "Daten vom " & Format(MainStartDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Eintrӓge selektiert  /   Datum: " & Format(MinDate, "Short Date") & "   /   Zwischensumme: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Daten von " & Format(MainStartDate, "Short Date") & " bis " & Format(MainEndDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Eintrӓge selektiert  /   Datum: " & Format(MinDate, "Short Date") & "   /   Zwischensumme: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                        Else
                            If MainStartDate = MainEndDate Then
                                LabelRem.Text = "Daten vom " & Format(MainStartDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Eintrӓge selektiert   /   Datum: " & Format(MinDate, "Short Date") & " - " & Format(MaxDate, "Short Date") & "   /   Zwischensumme: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Daten von " & Format(MainStartDate, "Short Date") & " bis " & Format(MainEndDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Eintrӓge selektiert   /   Datum: " & Format(MinDate, "Short Date") & " - " & Format(MaxDate, "Short Date") & "   /   Zwischensumme: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                        End If
                    ' Neither this Select Case nor the one in the error branch handles every
                    ' language in the same way. "Espanol" has no case here, so Spanish users get
                    ' the English texts from Case Else.
                    Case "English"
                        ' *** All deliveries have the same day ..1 and +1 item is selected 
                        If GridView.SelectedRows.Count = 1 Then
                            If MainStartDate = MainEndDate Then
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & "   /...1 Item selected   /   Date: " & Format(MinDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & " until " & Format(MainEndDate, "Short Date") & "   /...1 Item selected   /   Date: " & Format(MinDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                            ' *** All deliveries have the same day ...+1 items are selected
                        ElseIf MinDate = MaxDate Then
                            If MainStartDate = MainEndDate Then
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Items selected   /   Date: " & Format(MinDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & " until " & Format(MainEndDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Items selected   /   Date: " & Format(MinDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                        Else
                            If MainStartDate = MainEndDate Then
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Items selected   /   Date: " & Format(MinDate, "Short Date") & " - " & Format(MaxDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & " until " & Format(MainEndDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Items selected   /   Date: " & Format(MinDate, "Short Date") & " - " & Format(MaxDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                        End If
                    ' Case Else repeats the English texts for any other language setting.
                    Case Else
                        ' *** All deliveries have the same day ..1 and +1 item is selected 
                        If GridView.SelectedRows.Count = 1 Then
                            If MainStartDate = MainEndDate Then
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & "   /...1 Item selected   /   Date: " & Format(MinDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & " until " & Format(MainEndDate, "Short Date") & "   /...1 Item selected   /   Date: " & Format(MinDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                            ' *** All deliveries have the same day ...+1 items are selected
                        ElseIf MinDate = MaxDate Then
                            If MainStartDate = MainEndDate Then
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Items selected   /   Date: " & Format(MinDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & " until " & Format(MainEndDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Items selected   /   Date: " & Format(MinDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                        Else
                            If MainStartDate = MainEndDate Then
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Items selected   /   Date: " & Format(MinDate, "Short Date") & " - " & Format(MaxDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            Else
                                LabelRem.Text = "Data from " & Format(MainStartDate, "Short Date") & " until " & Format(MainEndDate, "Short Date") & "   /..." & GridView.SelectedRows.Count & " Items selected   /   Date: " & Format(MinDate, "Short Date") & " - " & Format(MaxDate, "Short Date") & "   /   Sub total: " & Format(SumAmount, "0.00") & " " & MainOptions.DefCurr.Name
                            End If
                        End If
                End Select
            Else
                ' The currency-error message is shown only when at least one row is selected.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        LabelRem.Text = "Wӓhrungsfehler (Berechnung nicht mӧglich)"
                    Case "English"
                        LabelRem.Text = "currency error (evaluation not possible)"
                    Case "Espanol"
                        LabelRem.Text = "error de divisa (no es posible evaluar)"
                    Case Else
                        LabelRem.Text = "currency error (evaluation not possible)"
                End Select
            End If
        Else
            ' With no selected rows, the label is emptied, so an old summary does not remain
            ' visible.
            LabelRem.Text = ""
        End If

        ' Shortens the text by cutting at the first "/" and keeping what follows. Example: "Data
        ' from A until B   /...2 Items selected   /   ..." becomes "...2 Items selected   /
        ' ...". It is cut only once, so the result can still be too wide.
        If tmpGraphics.MeasureString(LabelRem.Text, LabelRem.Font).Width > LabelRem.Width Then
            SepPosition = LabelRem.Text.IndexOf("/")

            ' The upper bound makes sure at least one character follows the slash, so Substring
            ' never returns an empty string by accident.
            If SepPosition > -1 And SepPosition <= LabelRem.Text.Length - 2 Then
                LabelRem.Text = LabelRem.Text.Substring(SepPosition + 1)
            End If
        End If
        ' Graphics objects from CreateGraphics must be disposed. The early Exit Sub on Disposing
        ' happens before this object is created, so nothing is left open on that path.
        tmpGraphics.Dispose()

    End Sub
#End Region

#Region "Remove items from table"
    ''' <summary>
    ''' Asks for confirmation, then deletes each selected grid row from Table by its ID. For income
    ''' and fixed expenses, it also deletes the matching carry-over row. Afterwards it recomputes
    ''' the loaded period when needed and refreshes the evaluation form.
    ''' </summary>
    Private Sub Remove_Items_from_Table(ByRef Table As DataTable, ByRef TableView As DataTable, ByVal GridView As DataGridView)
        Dim i As Integer
        Dim j As Integer
        Dim tmpResult As MsgBoxResult

        ' Starts as No, so nothing is deleted when the grid is empty, Table is Nothing or no row
        ' is selected.
        tmpResult = MsgBoxResult.No
        If GridView.RowCount > 0 And Not IsNothing(Table) Then
            If GridView.SelectedRows.Count > 0 Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        ' Only the German text tells one item apart from several items; the other
                        ' languages use one "item(s)" wording.
                        If GridView.SelectedRows.Count = 1 Then
                            tmpResult = MsgBox("Mӧchten Sie den selektierten Eintrag wirklich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                        Else
                            tmpResult = MsgBox("Mӧchten Sie die selektierten Eintrӓge wirklich lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                        End If
                    Case "English"
                        tmpResult = MsgBox("Do you really want to delete the selected item(s)?", MsgBoxStyle.YesNo, MsgTitle)
                    Case "Espanol"
                        tmpResult = MsgBox("Realmente desea borrara el (los) elemento(s)?", MsgBoxStyle.YesNo, MsgTitle)
                    Case Else
                        tmpResult = MsgBox("Do you really want to delete the selected item(s)?", MsgBoxStyle.YesNo, MsgTitle)
                End Select

                If tmpResult = MsgBoxResult.Yes Then
                    ' *** Remove selected item from DataTable
                    For i = 0 To GridView.RowCount - 1
                        If GridView.Rows(i).Selected = True Then
                            For j = 0 To Table.Rows.Count - 1
                                If Table.Rows(j)(0) = GridView.Rows(i).Cells(0).Value Then
                                    '*** When item is found, remove it and exit loop. Use the current value of 'j' from the row, where the item was found
                                    Table.Rows.RemoveAt(j)
                                    Exit For
                                End If
                            Next

                            ' *** Remove items from table carry over
                            Select Case Table.TableName
                                ' Carry-over rows have no ID, so they are matched on five columns
                                ' shifted by one against the grid. Carry-over columns 0, 1, 3, 4
                                ' and 5 are compared with grid cells 1, 2, 4, 5 and 6, while
                                ' carry-over column 2 and grid cell 3 are not compared. Only the
                                ' first match is removed, so two identical carry-over rows need
                                ' two selected grid rows.
                                Case "Income"
                                    If TableCarryOverIncome.Rows.Count > 0 Then
                                        ' *** A rough check is possible through comparison of the index ... but if during the current session the deletion of a number of items previously there, this will no longer work very well
                                        For j = 0 To TableCarryOverIncome.Rows.Count - 1
                                            If TableCarryOverIncome.Rows(j)(0) = GridView.Rows(i).Cells(1).Value And
                                                    TableCarryOverIncome.Rows(j)(1) = GridView.Rows(i).Cells(2).Value And
                                                    TableCarryOverIncome.Rows(j)(3) = GridView.Rows(i).Cells(4).Value And
                                                    TableCarryOverIncome.Rows(j)(4) = GridView.Rows(i).Cells(5).Value And
                                                    TableCarryOverIncome.Rows(j)(5) = GridView.Rows(i).Cells(6).Value Then

                                                ' *** When item is found, remove it and exit loop. Use the current value of 'j' from the row, where the item was found
                                                TableCarryOverIncome.Rows.RemoveAt(j)
                                                Exit For
                                            End If
                                        Next
                                    End If

                                ' Uses the same five-column match for fixed expenses. Any other
                                ' table name, such as variable expenses, has no carry-over cleanup
                                ' here.
                                Case "ExpFix"
                                    ' *** A rough check is possible through comparison of the index ... but if during the current session the deletion of a number of items previously there, this will no longer work very well
                                    If TableCarryOverExpFix.Rows.Count > 0 Then
                                        For j = 0 To TableCarryOverExpFix.Rows.Count - 1
                                            If TableCarryOverExpFix.Rows(j)(0) = GridView.Rows(i).Cells(1).Value And
                                                TableCarryOverExpFix.Rows(j)(1) = GridView.Rows(i).Cells(2).Value And
                                                TableCarryOverExpFix.Rows(j)(3) = GridView.Rows(i).Cells(4).Value And
                                                TableCarryOverExpFix.Rows(j)(4) = GridView.Rows(i).Cells(5).Value And
                                                TableCarryOverExpFix.Rows(j)(5) = GridView.Rows(i).Cells(6).Value Then

                                                ' *** When item is found, remove it and exit loop. Use the current value of 'j' from the row, where the item was found
                                                TableCarryOverExpFix.Rows.RemoveAt(j)
                                                Exit For
                                            End If
                                        Next
                                    End If
                            End Select
                        End If
                    Next

                    ' *** Recalculate date: Adjust start and end date after items were removed from GridView.
                    If cmbShow.SelectedIndex = 4 Then
                        ' When cmbShow is on entry 4, the start and end dates are recomputed after
                        ' the deletion. This keeps MainStartDate and MainEndDate, which
                        ' Show_Summary prints, in step with the remaining items.
                        Determine_StartEndDate(MainStartDate, MainEndDate, 1, "a")
                    End If

                    ' *** Update evaluation, if it exists
                    If Not IsNothing(FormEvaluation) Then
                        ' The order matters: the evaluation data is refreshed first, so that the
                        ' legend and the chart are built from the changed table.
                        FormEvaluation.Update_EvalData()
                        FormEvaluation.ShowLegendEvaluation()
                        FormEvaluation.Draw_Chart()
                    End If
                End If
            End If
        End If

    End Sub
#End Region

#Region "Determine_FirstSelIdxGrid: Find the first selected row  in GridView"
    ''' <summary>
    ''' Resets the caller's SelIdx to -1, then scans the grid rows from the top. It stores the index
    ''' of the first selected row in the form field FirstSelIdx, which keeps its previous value when
    ''' no row is selected.
    ''' </summary>
    Private Sub Determine_FirstSelIdxGrid(ByRef SelIdx As Integer, ByVal GridView As DataGridView)
        Dim i As Integer

        ' *** Initialisierung
        SelIdx = -1

        If GridView.RowCount > 0 Then
            For i = 0 To GridView.RowCount - 1
                ' *** Row-by-row, stop at first selected row 
                If GridView.Rows(i).Selected = True Then
                    FirstSelIdx = i
                    Exit For
                End If
            Next
        End If

    End Sub
#End Region

#Region "Select_LastItemBeforeSelIdxGrid: Select last item before selected row (SelIdx) in GridView"
    ''' <summary>
    ''' Runs only when FirstSelIdx is above -1 and the grid has rows. It clears the selection and
    ''' selects row SelIdx, limited to the grid's range. Example: with 10 rows, SelIdx 3 selects row
    ''' 3, SelIdx 12 selects row 9, and SelIdx 0 or below selects row 0.
    ''' </summary>
    Private Sub Select_LastItemBeforeSelIdxGrid(ByRef SelIdx As Integer, ByRef GridView As DataGridView)
        Dim i As Integer

        If FirstSelIdx > -1 And GridView.RowCount > 0 Then
            ' *** Remove Select for all rows
            For i = 0 To GridView.RowCount - 1
                ' The whole selection is cleared first, so that exactly one row is selected when
                ' SelectedRows(0) is read below.
                GridView.Rows(i).Selected = False
            Next

            ' *** Select the last item before the selected items
            If SelIdx > 0 Then
                If SelIdx <= GridView.RowCount - 1 Then
                    GridView.Rows(SelIdx).Selected = True
                Else
                    GridView.Rows(GridView.RowCount - 1).Selected = True
                End If
            Else
                GridView.Rows(0).Selected = True
            End If

            ' *** Set current cell and scroll so that this cell is visible
            GridView.CurrentCell = GridView.Item(1, GridView.SelectedRows(0).Index)
        End If
    End Sub
#End Region

#Region "Change_Item_in_Table"
    ''' <summary>
    ''' Opens frmEditItem for the first selected grid row, writes the dialog's values back into
    ''' Table, and rebuilds the grid. It then selects the edited row again and refreshes the
    ''' evaluation form.
    ''' </summary>
    Private Sub Change_Item_in_Table(ByRef Table As DataTable, ByRef TableView As DataTable, ByVal GridView As DataGridView)
        Dim tmpEdit As New frmEditItem
        Dim i As Integer
        Dim j As Integer
        Dim SelInFocus As Integer

        ' -1 means no Table row was found for the selected grid row. In that case the dialog is
        ' never shown.
        SelInFocus = -1
        If GridView.RowCount > 0 And Not IsNothing(Table) Then
            If Table.Rows.Count > 0 Then
                ' *** Determine selected row
                For i = 0 To GridView.RowCount - 1
                    If GridView.Rows(i).Selected = True Then
                        ' *** Look for selected item in original table (Table) based on ID 
                        For j = 0 To Table.Rows.Count - 1
                            If Table.Rows(j)(0) = GridView.Rows(i).Cells(0).Value Then
                                ' *** Selected row is identified through column IDs in both caes (GridView.Rows(i).Cells(0).Value = Table.rows(j)(0)) 
                                SelInFocus = j
                                Exit For
                            End If
                        Next

                        ' Leaves the outer loop after the first selected row, whether or not a
                        ' match was found. With several rows selected, only the topmost one in
                        ' grid order is edited.
                        Exit For
                    End If
                Next

                If SelInFocus > -1 Then
                    ' *** Show properties of seleced row (item) in frmEditItem
                    tmpEdit.TableName = Table.TableName
                    ' Columns 1 to 6 (category, sub category, remarks, date, amount, currency) are
                    ' passed to the dialog. Column 0, the ID, stays untouched, so the row can
                    ' still be found by its ID afterwards.
                    tmpEdit.ItemCategory = Table.Rows(SelInFocus).Item(1)
                    tmpEdit.ItemSubCategory = Table.Rows(SelInFocus).Item(2)
                    tmpEdit.ItemRemarks = Table.Rows(SelInFocus).Item(3)
                    tmpEdit.ItemDate = Table.Rows(SelInFocus).Item(4)
                    tmpEdit.ItemAmount = Table.Rows(SelInFocus).Item(5)
                    tmpEdit.ItemCurrency = Table.Rows(SelInFocus).Item(6)
                    tmpEdit.ShowDialog()

                    ' Whatever values the dialog holds once ShowDialog returns are copied back.
                    ' They must be read before tmpEdit.Dispose is called.
                    Table.Rows(SelInFocus).Item(1) = tmpEdit.ItemCategory
                    Table.Rows(SelInFocus).Item(2) = tmpEdit.ItemSubCategory
                    Table.Rows(SelInFocus).Item(3) = tmpEdit.ItemRemarks
                    Table.Rows(SelInFocus).Item(4) = tmpEdit.ItemDate
                    Table.Rows(SelInFocus).Item(5) = tmpEdit.ItemAmount
                    Table.Rows(SelInFocus).Item(6) = tmpEdit.ItemCurrency
                    tmpEdit.Dispose()

                    ' *** Update table (table view), Grid and Select row associated with selected item (line)
                    Call Show_Table(Table, TableView, GridView)
                    ' Show_Table rebuilds the view and the grid first. The edited row is then
                    ' selected again by its ID, which SelInFocus still points to in Table.
                    Call Select_Item_In_GridView(Table, Table.Rows(SelInFocus).Item(0), GridView)

                    ' *** Update evaluation, if it exists
                    If Not IsNothing(FormEvaluation) Then
                        FormEvaluation.Update_EvalData()
                        FormEvaluation.ShowLegendEvaluation()
                        FormEvaluation.Draw_Chart()
                    End If
                End If
            End If
        End If

    End Sub
#End Region

#Region "Setting of categories comboboxes (Categories)"
    ' ******** Setting of categories comboboxes (Categories)
    Private Sub Set_Categories()
        Dim i As Integer

        ' *** Initialisation 
        i = 0
        ' The list is cleared first, so switching between income and the expense types does not
        ' add names to the old list.
        cmbCategory.Items.Clear()
        ' Only the first checked option in the order income, fixed, variable is used. A category
        ' array that is Nothing leaves the combo box empty.
        If rdbIncome.Checked And Not IsNothing(CategInc) Then
            For i = 0 To UBound(CategInc)
                cmbCategory.Items.Add(CategInc(i).Name)
            Next
        ElseIf rdbExpFix.Checked And Not IsNothing(CategExpFix) Then
            For i = 0 To UBound(CategExpFix)
                cmbCategory.Items.Add(CategExpFix(i).Name)
            Next
        ElseIf rdbExpVar.Checked And Not IsNothing(CategExpVar) Then
            For i = 0 To UBound(CategExpVar)
                cmbCategory.Items.Add(CategExpVar(i).Name)
            Next
        End If

        ' *** default category is set 
        Select Case MainOptions.Language
            Case "Deutsch"
                cmbCategory.Text = "Kategorie..."
                cmbSubCategory.Text = "Unterkategorie..."
            Case "English"
                cmbCategory.Text = "Category..."
                cmbSubCategory.Text = "Sub category..."
            Case "Espanol"
                cmbCategory.Text = "Categoría..."
                cmbSubCategory.Text = "Sub categoría..."
            Case Else
                cmbCategory.Text = "Category..."
                cmbSubCategory.Text = "Sub category..."
        End Select
        ' Gray marks the combo text as a placeholder. Show_SubCategory sets the sub category color
        ' back to black once real entries exist.
        cmbCategory.ForeColor = Drawing.Color.Gray
        cmbSubCategory.ForeColor = Drawing.Color.Gray

    End Sub
#End Region

#Region "Set sub category: Update combobox cmbSubCategory"
    ' ******** Set sub category: Update combobox cmbSubCategory
    Private Sub Set_SubCategories()

        ' *** Initialisation 
        cmbSubCategory.Items.Clear()
        ' The sub category list is cleared here, because Show_SubCategory only adds items. If no
        ' radio button is checked, or its array is Nothing, the list stays empty.
        If rdbIncome.Checked And Not IsNothing(CategInc) Then
            Show_SubCategory(CategInc)
        ElseIf rdbExpFix.Checked And Not IsNothing(CategExpFix) Then
            Show_SubCategory(CategExpFix)
        ElseIf rdbExpVar.Checked And Not IsNothing(CategExpVar) Then
            Show_SubCategory(CategExpVar)
        End If
    End Sub
#End Region

#Region "Set sub category: Update combobox cmbSubCategory following change in category"
    ' ******** Set sub category: Update combobox cmbSubCategory following change in category
    Private Sub Show_SubCategory(ByVal Category() As Categ)
        Dim i As Integer
        Dim j As Integer
        Dim VarCategInUse As String

        ' *** Initialisation
        i = 0
        j = 0
        VarCategInUse = ""

        ' *** Update comboBox cmbSubCategory depending on category index
        i = cmbCategory.SelectedIndex
        ' SelectedIndex is -1 while only the placeholder text is shown. The upper bound keeps the
        ' index inside the category array.
        If i > -1 And i <= UBound(Category) Then
            VarCategInUse = Category(i).SubCateg(0)
            j = 0
            ' SubCateg is read until the entry "break", so every category's list must contain that
            ' value; otherwise the index runs past the array. Example: {"Rent","Power","break"}
            ' adds two entries, while a list that starts with "break" adds none.
            Do While VarCategInUse <> "break" ' ** Add all entries from sub category index of Var_Categ to cmbSubCategory
                cmbSubCategory.Items.Add(VarCategInUse)
                j = j + 1
                VarCategInUse = Category(i).SubCateg(j)
            Loop

            ' *** Show and activate cmbSubCategory, if sub categories are available. Otherwise the combobox is deactivated) 
            If cmbSubCategory.Items.Count > 0 Then
                cmbSubCategory.ForeColor = Drawing.Color.Black
                ' Puts the first sub category into the combo box's text, so a real value replaces
                ' the placeholder.
                cmbSubCategory.Text = cmbSubCategory.Items(0)
            Else
                ' The category has no sub categories, so the placeholder text and gray color are
                ' restored.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        cmbSubCategory.Text = "Unterkategorie..."
                    Case "English"
                        cmbSubCategory.Text = "Sub category..."
                    Case "Espanol"
                        cmbSubCategory.Text = "Sub categoría..."
                    Case Else
                        cmbSubCategory.Text = "Sub category..."
                End Select
                cmbSubCategory.ForeColor = Drawing.Color.Gray
            End If
        End If

    End Sub
#End Region

#Region "Show default amount value from category (also selection of sub categories)"
    ' ******** Show default amount value from category (also selection of sub categories)
    Private Sub Show_DefaultAmount(ByVal Category() As Categ)

        ' *** Initialisation
        txtNewItemAmount.Text = ""

        ' Clearing the amount field first means any path that finds no default value leaves it
        ' empty.
        If Not IsNothing(Category) Then
            ' A SelectedIndex of -1 also passes this test; the >= 0 checks below handle that case.
            If cmbCategory.SelectedIndex <= UBound(Category) Then
                ' *** Category is selected, but not a specific entry of sub category  (sub category combobox set to display default text)
                If cmbCategory.SelectedIndex >= 0 And cmbSubCategory.SelectedIndex < 0 Then
                    ' With no sub category chosen, DefVal(0) is the category's default amount. A
                    ' zero value leaves the field empty. Example: DefVal = {12.5, 0} shows "12.50"
                    ' here.
                    If Category(cmbCategory.SelectedIndex).DefVal(0) <> 0 Then
                        txtNewItemAmount.Text = Format(Category(cmbCategory.SelectedIndex).DefVal(0), "0.00")
                    End If
                    ' ** Category and specific entry of sub category is selected 
                ElseIf cmbCategory.SelectedIndex >= 0 And cmbSubCategory.SelectedIndex >= 0 Then
                    ' With a sub category chosen, DefVal is indexed by the sub category's
                    ' position. DefVal can be shorter than the sub category list, so positions
                    ' past its end give no default. In the example above, sub category 0 shows
                    ' "12.50" and sub category 1 stays empty.
                    If cmbSubCategory.SelectedIndex <= UBound(Category(cmbCategory.SelectedIndex).DefVal) Then
                        If Category(cmbCategory.SelectedIndex).DefVal(cmbSubCategory.SelectedIndex) <> 0 Then
                            txtNewItemAmount.Text = Format(Category(cmbCategory.SelectedIndex).DefVal(cmbSubCategory.SelectedIndex), "0.00")
                        End If
                    End If
                End If
            End If '*** If cmbCategory.SelectedIndex <= UBound(Category) Then
        End If '*** If Not IsNothing(Category) Then

    End Sub
#End Region


End Class
