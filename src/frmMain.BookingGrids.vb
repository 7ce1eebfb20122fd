' Handles the three booking grids (income, fixed expenses, variable expenses). It adds a new item
' from the entry fields, deletes and edits the selected rows, and keeps the summary and total
' labels current. Before a table changes, each handler stores the grid's column widths, as
' fractions of the grid width, and its sort column and direction in MainOptions. It then calls the
' table helper and shows the table again. Deleting takes two steps that share the FirstSelIdx
' field: the deleting handler records it and removes the rows, then the deleted handler shows the
' table again and reselects, so the deleting handler must run first. ProcessCmdKey calls them in
' that order for the Del key.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub btnAddIncExp_Click(sender As Object, e As EventArgs) Handles btnAddIncExp.Click
        ' IdxItem starts at -1 and is the same variable passed first to Add_Item_to_Table and then
        ' to Select_Item_In_GridView, so whatever value the add step leaves in it is what the
        ' select step receives.
        Dim IdxItem As Integer = -1
        ' An empty amount box makes the click do nothing at all: the entry fields are not reset
        ' and the evaluation form is not refreshed.
        If txtNewItemAmount.Text <> "" Then
            ' Both sides are formatted to two decimals before they are compared, so an amount that
            ' rounds to zero, such as 0.001 giving "0.00", adds no item; the fields below are
            ' still cleared.
            If Format(CType(txtNewItemAmount.Text, Single), "0.00") <> Format(0.0F, "0.00") Then
                ' The radio buttons pick the target table; if none is checked, no item is added
                ' but the entry fields are still reset further down.
                If rdbIncome.Checked Then
                    'Berechne die Spaltenbreiten in Prozent
                    MainOptions.ColWidthInc_Categ = CSng(dgvIncome.Columns(1).Width / dgvIncome.Size.Width)
                    MainOptions.ColWidthInc_SubCateg = CSng(dgvIncome.Columns(2).Width / dgvIncome.Size.Width)
                    MainOptions.ColWidthInc_Remarks = CSng(dgvIncome.Columns(3).Width / dgvIncome.Size.Width)
                    MainOptions.ColWidthInc_Date = CSng(dgvIncome.Columns(4).Width / dgvIncome.Size.Width)
                    MainOptions.ColWidthInc_Amount = CSng(dgvIncome.Columns(5).Width / dgvIncome.Size.Width)
                    MainOptions.ColWidthInc_Curr = CSng(dgvIncome.Columns(6).Width / dgvIncome.Size.Width)

                    'Speicher die Sortierung
                    MainOptions.SortIncColumn = CType(dgvIncome.SortedColumn.Index, Integer)
                    MainOptions.SortIncDirection = CType(dgvIncome.SortOrder, Integer)

                    'Add the new item into the TableIncome
                    Add_Item_to_Table(TableIncome, IdxItem)

                    'Show the table TableIncome on the DeviceKind of gridview dgvIncome
                    Show_Table(TableIncome, TableIncomeView, dgvIncome)
                    ' The tab page is looked up by its name key, so the income tab comes to the
                    ' front even if another tab was open when the item was added.
                    tabTableMain.SelectedTab = tabTableMain.TabPages("tabIncome")

                    'Select the last added item of the TableIncome on the DeviceKind of gridview dgvIncome
                    Select_Item_In_GridView(TableIncome, IdxItem, dgvIncome)

                    ' Only the income and fixed-expense branches have this carry-over step; the
                    ' variable-expense branch has none.
                    If MainOptions.CarryOverInc = True Then
                        AddCarryOverItem(TableCarryOverIncome)
                    End If

                    ' Keeps the entered amount as a default for the chosen category. With no
                    ' subcategory selected it goes to DefVal(0), otherwise to the slot at the
                    ' subcategory's index, so subcategory 0 and no subcategory share slot 0. The
                    ' UBound checks skip the write when a combo index lies beyond the array.
                    If Not IsNothing(CategInc) Then
                        If cmbCategory.SelectedIndex >= 0 And cmbSubCategory.SelectedIndex < 0 Then
                            If cmbCategory.SelectedIndex <= UBound(CategInc) Then
                                CategInc(cmbCategory.SelectedIndex).DefVal(0) = CType(txtNewItemAmount.Text, Single)
                            End If
                        ElseIf cmbCategory.SelectedIndex >= 0 And cmbSubCategory.SelectedIndex >= 0 Then
                            If cmbCategory.SelectedIndex <= UBound(CategInc) Then
                                If cmbSubCategory.SelectedIndex <= UBound(CategInc(cmbCategory.SelectedIndex).DefVal) Then
                                    CategInc(cmbCategory.SelectedIndex).DefVal(cmbSubCategory.SelectedIndex) = CType(txtNewItemAmount.Text, Single)
                                End If
                            End If
                        End If
                    End If

                ElseIf rdbExpFix.Checked Then
                    'Berechne die Spaltenbreiten in Prozent
                    MainOptions.ColWidthExpFix_Categ = CSng(dgvExpFix.Columns(1).Width / dgvExpFix.Size.Width)
                    ' Same width snapshot as in the income branch, written to the fixed-expense
                    ' options from dgvExpFix.
                    MainOptions.ColWidthExpFix_SubCateg = CSng(dgvExpFix.Columns(2).Width / dgvExpFix.Size.Width)
                    MainOptions.ColWidthExpFix_Remarks = CSng(dgvExpFix.Columns(3).Width / dgvExpFix.Size.Width)
                    MainOptions.ColWidthExpFix_Date = CSng(dgvExpFix.Columns(4).Width / dgvExpFix.Size.Width)
                    MainOptions.ColWidthExpFix_Amount = CSng(dgvExpFix.Columns(5).Width / dgvExpFix.Size.Width)
                    MainOptions.ColWidthExpFix_Curr = CSng(dgvExpFix.Columns(6).Width / dgvExpFix.Size.Width)

                    'Speicher die Sortierung
                    MainOptions.SortExpFixColumn = CType(dgvExpFix.SortedColumn.Index, Integer)
                    MainOptions.SortExpFixDirection = CType(dgvExpFix.SortOrder, Integer)

                    'Add the new item into the TableExpFix
                    Add_Item_to_Table(TableExpFix, IdxItem)

                    'Show the table TableExpFix on the DeviceKind of gridview dgvExpFix
                    Show_Table(TableExpFix, TableExpFixView, dgvExpFix)
                    tabTableMain.SelectedTab = tabTableMain.TabPages("tabExpFix")

                    'Select the last added item of the TableExpFix on the DeviceKind of gridview dgvExpFix
                    Select_Item_In_GridView(TableExpFix, IdxItem, dgvExpFix)

                    ' Fixed expenses use their own carry-over table, TableCarryOverExpFix,
                    ' separate from the income one.
                    If MainOptions.CarryOverExpFix = True Then
                        AddCarryOverItem(TableCarryOverExpFix)
                    End If

                    ' Same default-amount rule as for income, applied to CategExpFix with the same
                    ' bound checks.
                    If Not IsNothing(CategExpFix) Then
                        If cmbCategory.SelectedIndex >= 0 And cmbSubCategory.SelectedIndex < 0 Then
                            If cmbCategory.SelectedIndex <= UBound(CategExpFix) Then
                                CategExpFix(cmbCategory.SelectedIndex).DefVal(0) = CType(txtNewItemAmount.Text, Single)
                            End If
                        ElseIf cmbCategory.SelectedIndex >= 0 And cmbSubCategory.SelectedIndex >= 0 Then
                            If cmbCategory.SelectedIndex <= UBound(CategExpFix) Then
                                If cmbSubCategory.SelectedIndex <= UBound(CategExpFix(cmbCategory.SelectedIndex).DefVal) Then
                                    CategExpFix(cmbCategory.SelectedIndex).DefVal(cmbSubCategory.SelectedIndex) = CType(txtNewItemAmount.Text, Single)
                                End If
                            End If
                        End If
                    End If

                ElseIf rdbExpVar.Checked Then
                    'Berechne die Spaltenbreiten in Prozent
                    MainOptions.ColWidthExpVar_Categ = CSng(dgvExpVar.Columns(1).Width / dgvExpVar.Size.Width)
                    MainOptions.ColWidthExpVar_SubCateg = CSng(dgvExpVar.Columns(2).Width / dgvExpVar.Size.Width)
                    MainOptions.ColWidthExpVar_Remarks = CSng(dgvExpVar.Columns(3).Width / dgvExpVar.Size.Width)
                    MainOptions.ColWidthExpVar_Date = CSng(dgvExpVar.Columns(4).Width / dgvExpVar.Size.Width)
                    MainOptions.ColWidthExpVar_Amount = CSng(dgvExpVar.Columns(5).Width / dgvExpVar.Size.Width)
                    MainOptions.ColWidthExpVar_Curr = CSng(dgvExpVar.Columns(6).Width / dgvExpVar.Size.Width)

                    'Speicher die Sortierung
                    MainOptions.SortExpVarColumn = CType(dgvExpVar.SortedColumn.Index, Integer)
                    MainOptions.SortExpVarDirection = CType(dgvExpVar.SortOrder, Integer)

                    'Add the new item into the TableExpVar
                    Add_Item_to_Table(TableExpVar, IdxItem)

                    'Show the table TableExpVar on the DeviceKind of gridview dgvExpVar
                    Show_Table(TableExpVar, TableExpVarView, dgvExpVar)
                    ' Brings the variable-expense tab to the front by its name key before the new
                    ' row is selected.
                    tabTableMain.SelectedTab = tabTableMain.TabPages("tabExpVar")

                    'Select the last added item of the TableExpVar on the DeviceKind of gridview dgvExpVar
                    Select_Item_In_GridView(TableExpVar, IdxItem, dgvExpVar)

                    ' Variable expenses keep their defaults in CategExpVar; no carry-over item is
                    ' made for this table.
                    If Not IsNothing(CategExpVar) Then
                        If cmbCategory.SelectedIndex >= 0 And cmbSubCategory.SelectedIndex < 0 Then
                            If cmbCategory.SelectedIndex <= UBound(CategExpVar) Then
                                CategExpVar(cmbCategory.SelectedIndex).DefVal(0) = CType(txtNewItemAmount.Text, Single)
                            End If
                        ElseIf cmbCategory.SelectedIndex >= 0 And cmbSubCategory.SelectedIndex >= 0 Then
                            If cmbCategory.SelectedIndex <= UBound(CategExpVar) Then
                                If cmbSubCategory.SelectedIndex <= UBound(CategExpVar(cmbCategory.SelectedIndex).DefVal) Then
                                    CategExpVar(cmbCategory.SelectedIndex).DefVal(cmbSubCategory.SelectedIndex) = CType(txtNewItemAmount.Text, Single)
                                End If
                            End If
                        End If
                    End If

                End If
            End If

            'reset the new item's controls
            txtNewItemAmount.Text = ""
            ' Clearing amount and remarks and focusing the amount box readies the form for the
            ' next entry; this runs whenever the amount box was not empty, whether or not an item
            ' was added.
            txtNewItemRemarks.Text = ""
            txtNewItemAmount.Focus()

            ' The evaluation form is refreshed only when it exists: its data are updated first,
            ' then the legend and the chart are drawn after them.
            If Not IsNothing(FormEvaluation) Then
                FormEvaluation.Update_EvalData()
                FormEvaluation.ShowLegendEvaluation()
                FormEvaluation.Draw_Chart()
            End If
        End If

    End Sub

#Region "Income"
    ''' <summary>
    ''' Each selection change passes the grid and its summary label to Show_Summary, so the label
    ''' follows the current selection.
    ''' </summary>
    Private Sub dgvIncome_SelectionChanged(sender As Object, e As EventArgs) Handles dgvIncome.SelectionChanged
        Show_Summary(dgvIncome, lblTabIncSummary)
    End Sub

    ''' <summary>
    ''' First step of deleting a row: FirstSelIdx is set and handed to Determine_FirstSelIdxGrid,
    ''' then the rows are removed from TableIncome. dgvIncome_UserDeletedRow passes the same field
    ''' on, so this handler must run before it.
    ''' </summary>
    Private Sub dgvIncome_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvIncome.UserDeletingRow
        ' Resetting to -1 before Determine_FirstSelIdxGrid keeps a value left by an earlier
        ' deletion out of this one.
        FirstSelIdx = -1
        Determine_FirstSelIdxGrid(FirstSelIdx, dgvIncome)

        ' The layout is saved only when the grid has seven columns, because the code reads columns
        ' 1 to 6 by index.
        If dgvIncome.ColumnCount = 7 Then
            'Berechne die Spaltenbreiten in Prozent
            MainOptions.ColWidthInc_Categ = CSng(dgvIncome.Columns(1).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_SubCateg = CSng(dgvIncome.Columns(2).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Remarks = CSng(dgvIncome.Columns(3).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Date = CSng(dgvIncome.Columns(4).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Amount = CSng(dgvIncome.Columns(5).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Curr = CSng(dgvIncome.Columns(6).Width / dgvIncome.Size.Width)

            'Speicher die Sortierung
            MainOptions.SortIncColumn = CType(dgvIncome.SortedColumn.Index, Integer)
            MainOptions.SortIncDirection = CType(dgvIncome.SortOrder, Integer)
        End If

        'Remove the selected items from the TableIncome
        Remove_Items_from_Table(TableIncome, TableIncomeView, dgvIncome)

    End Sub

    ''' <summary>
    ''' Runs after the rows are removed. It rebuilds the grid from the table, then moves the
    ''' selection using the FirstSelIdx that the deleting handler stored.
    ''' </summary>
    Private Sub dgvIncome_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvIncome.UserDeletedRow
        'Show the table TableIncome on the DeviceKind of gridview dgvIncome
        Show_Table(TableIncome, TableIncomeView, dgvIncome)

        'Select the last item of the TableIncome before the first selected row before the deletion on the GridView dgvIncome
        Select_LastItemBeforeSelIdxGrid(FirstSelIdx, dgvIncome)

    End Sub

    ''' <summary>
    ''' A double-click takes the same path as the edit button, including its layout snapshot.
    ''' </summary>
    Private Sub dgvIncome_DoubleClick(sender As Object, e As EventArgs) Handles dgvIncome.DoubleClick
        btnIncEdit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Copies the tab's income total into the summary label. Empty text becomes "0.00" and a number
    ''' is shown with two decimals, so 12.5 becomes 12.50. Either error word is replaced by the word
    ''' for MainOptions.Language, with English for any language other than Deutsch.
    ''' </summary>
    Private Sub lblTabIncAmount_TextChanged(sender As Object, e As EventArgs) Handles lblTabIncAmount.TextChanged
        If lblTabIncAmount.Text <> "Error" And lblTabIncAmount.Text <> "Fehler" Then
            If lblTabIncAmount.Text <> "" Then
                lblSumIncAmount.Text = Format(CType(lblTabIncAmount.Text, Single), "0.00")
            Else
                lblSumIncAmount.Text = "0.00"
            End If
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    lblSumIncAmount.Text = "Fehler"
                Case "English"
                    lblSumIncAmount.Text = "Error"
                Case Else
                    lblSumIncAmount.Text = "Error"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The button does both steps of a deletion in one call, in the order the grid events use:
    ''' record FirstSelIdx, save the layout, remove, show the table again, reselect.
    ''' </summary>
    Private Sub btnIncDelete_Click(sender As Object, e As EventArgs) Handles btnIncDelete.Click
        FirstSelIdx = -1
        Determine_FirstSelIdxGrid(FirstSelIdx, dgvIncome)

        If dgvIncome.ColumnCount = 7 Then
            'Berechne die Spaltenbreiten in Prozent
            MainOptions.ColWidthInc_Categ = CSng(dgvIncome.Columns(1).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_SubCateg = CSng(dgvIncome.Columns(2).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Remarks = CSng(dgvIncome.Columns(3).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Date = CSng(dgvIncome.Columns(4).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Amount = CSng(dgvIncome.Columns(5).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Curr = CSng(dgvIncome.Columns(6).Width / dgvIncome.Size.Width)

            'Speicher die Sortierung
            MainOptions.SortIncColumn = CType(dgvIncome.SortedColumn.Index, Integer)
            MainOptions.SortIncDirection = CType(dgvIncome.SortOrder, Integer)
        End If

        'Remove the selected items from the TableIncome
        Remove_Items_from_Table(TableIncome, TableIncomeView, dgvIncome)

        'Show the table TableIncome on the DeviceKind of gridview dgvIncome
        Show_Table(TableIncome, TableIncomeView, dgvIncome)

        'Select the last item of the TableIncome before the first selected row before the deletion on the GridView dgvIncome
        Select_LastItemBeforeSelIdxGrid(FirstSelIdx, dgvIncome)

    End Sub

    ''' <summary>
    ''' After the layout is saved, Change_Item_in_Table gets the table, its view and the grid, so it
    ''' can work on the selected rows.
    ''' </summary>
    Private Sub btnIncEdit_Click(sender As Object, e As EventArgs) Handles btnIncEdit.Click
        If dgvIncome.ColumnCount = 7 Then
            'Berechne die Spaltenbreiten in Prozent
            MainOptions.ColWidthInc_Categ = CSng(dgvIncome.Columns(1).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_SubCateg = CSng(dgvIncome.Columns(2).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Remarks = CSng(dgvIncome.Columns(3).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Date = CSng(dgvIncome.Columns(4).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Amount = CSng(dgvIncome.Columns(5).Width / dgvIncome.Size.Width)
            MainOptions.ColWidthInc_Curr = CSng(dgvIncome.Columns(6).Width / dgvIncome.Size.Width)

            'Speicher die Sortierung
            MainOptions.SortIncColumn = CType(dgvIncome.SortedColumn.Index, Integer)
            MainOptions.SortIncDirection = CType(dgvIncome.SortOrder, Integer)
        End If

        'Change the selected items of the TableIncome
        Change_Item_in_Table(TableIncome, TableIncomeView, dgvIncome)

    End Sub

#End Region

#Region "Expense fix"
    ''' <summary>
    ''' Shows the summary of the selected fixed-expense rows in lblTabExpFixSummary on each
    ''' selection change.
    ''' </summary>
    Private Sub dgvExpFix_SelectionChanged(sender As Object, e As EventArgs) Handles dgvExpFix.SelectionChanged
        Show_Summary(dgvExpFix, lblTabExpFixSummary)
    End Sub

    ''' <summary>
    ''' Same two-step deletion as for income; dgvExpFix_UserDeletedRow uses the FirstSelIdx set
    ''' here.
    ''' </summary>
    Private Sub dgvExpFix_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvExpFix.UserDeletingRow
        FirstSelIdx = -1
        Determine_FirstSelIdxGrid(FirstSelIdx, dgvExpFix)

        If dgvExpFix.ColumnCount = 7 Then
            'Berechne die Spaltenbreiten in Prozent
            MainOptions.ColWidthExpFix_Categ = CSng(dgvExpFix.Columns(1).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_SubCateg = CSng(dgvExpFix.Columns(2).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Remarks = CSng(dgvExpFix.Columns(3).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Date = CSng(dgvExpFix.Columns(4).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Amount = CSng(dgvExpFix.Columns(5).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Curr = CSng(dgvExpFix.Columns(6).Width / dgvExpFix.Size.Width)

            'Speicher die Sortierung
            MainOptions.SortExpFixColumn = CType(dgvExpFix.SortedColumn.Index, Integer)
            MainOptions.SortExpFixDirection = CType(dgvExpFix.SortOrder, Integer)
        End If

        'Remove the selected items from the TableExpFix
        Remove_Items_from_Table(TableExpFix, TableExpFixView, dgvExpFix)

    End Sub

    ''' <summary>
    ''' Shows TableExpFix again after the removal and reselects from the FirstSelIdx saved by the
    ''' deleting handler.
    ''' </summary>
    Private Sub dgvExpFix_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvExpFix.UserDeletedRow
        'Show the table TableExpFix on the DeviceKind of gridview dgvExpFix
        Show_Table(TableExpFix, TableExpFixView, dgvExpFix)

        'Select the last item of the TableExpFix before the first selected row before the deletion on the GridView dgvExpFix
        Select_LastItemBeforeSelIdxGrid(FirstSelIdx, dgvExpFix)

    End Sub

    ''' <summary>
    ''' A double-click on a fixed-expense row runs the edit button's handler.
    ''' </summary>
    Private Sub dgvExpFix_DoubleClick(sender As Object, e As EventArgs) Handles dgvExpFix.DoubleClick
        btnExpFixEdit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The expense total combines both expense tabs. If either label shows an error word, the
    ''' result is the error word for the language. If either is empty, the total stays empty, unlike
    ''' the income total, which shows "0.00". Otherwise the two values are added, so 100 and 50.5
    ''' give 150.50.
    ''' </summary>
    Private Sub lblTabExpFixAmount_TextChanged(sender As Object, e As EventArgs) Handles lblTabExpFixAmount.TextChanged
        If lblTabExpFixAmount.Text <> "Error" And lblTabExpFixAmount.Text <> "Fehler" And lblTabExpVarAmount.Text <> "Error" And lblTabExpVarAmount.Text <> "Fehler" Then
            If lblTabExpFixAmount.Text <> "" And lblTabExpVarAmount.Text <> "" Then
                lblSumExpAmount.Text = Format(CType(lblTabExpFixAmount.Text, Single) + CType(lblTabExpVarAmount.Text, Single), "0.00")
            Else
                lblSumExpAmount.Text = ""
            End If
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    lblSumExpAmount.Text = "Fehler"
                Case "English"
                    lblSumExpAmount.Text = "Error"
                Case Else
                    lblSumExpAmount.Text = "Error"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Full deletion in one pass for fixed expenses: record FirstSelIdx, save the layout, remove,
    ''' show the table again, reselect.
    ''' </summary>
    Private Sub btnExpFixDelete_Click(sender As Object, e As EventArgs) Handles btnExpFixDelete.Click

        FirstSelIdx = -1
        Determine_FirstSelIdxGrid(FirstSelIdx, dgvExpFix)

        If dgvExpFix.ColumnCount = 7 Then
            'Berechne die Spaltenbreiten in Prozent
            MainOptions.ColWidthExpFix_Categ = CSng(dgvExpFix.Columns(1).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_SubCateg = CSng(dgvExpFix.Columns(2).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Remarks = CSng(dgvExpFix.Columns(3).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Date = CSng(dgvExpFix.Columns(4).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Amount = CSng(dgvExpFix.Columns(5).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Curr = CSng(dgvExpFix.Columns(6).Width / dgvExpFix.Size.Width)

            'Speicher die Sortierung
            MainOptions.SortExpFixColumn = CType(dgvExpFix.SortedColumn.Index, Integer)
            MainOptions.SortExpFixDirection = CType(dgvExpFix.SortOrder, Integer)
        End If

        'Remove the selected items from the TableExpFix
        Remove_Items_from_Table(TableExpFix, TableExpFixView, dgvExpFix)

        'Show the table TableExpFix on the DeviceKind of gridview dgvExpFix
        Show_Table(TableExpFix, TableExpFixView, dgvExpFix)

        'Select the last item of the TableExpFix before the first selected row before the deletion on the GridView dgvExpFix
        Select_LastItemBeforeSelIdxGrid(FirstSelIdx, dgvExpFix)

    End Sub

    ''' <summary>
    ''' Saves the fixed-expense layout and then hands the selected rows to Change_Item_in_Table.
    ''' </summary>
    Private Sub btnExpFixEdit_Click(sender As Object, e As EventArgs) Handles btnExpFixEdit.Click
        If dgvExpFix.ColumnCount = 7 Then
            'Berechne die Spaltenbreiten in Prozent
            MainOptions.ColWidthExpFix_Categ = CSng(dgvExpFix.Columns(1).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_SubCateg = CSng(dgvExpFix.Columns(2).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Remarks = CSng(dgvExpFix.Columns(3).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Date = CSng(dgvExpFix.Columns(4).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Amount = CSng(dgvExpFix.Columns(5).Width / dgvExpFix.Size.Width)
            MainOptions.ColWidthExpFix_Curr = CSng(dgvExpFix.Columns(6).Width / dgvExpFix.Size.Width)

            'Speicher die Sortierung
            MainOptions.SortExpFixColumn = CType(dgvExpFix.SortedColumn.Index, Integer)
            MainOptions.SortExpFixDirection = CType(dgvExpFix.SortOrder, Integer)
        End If

        'Change the selected items of the TableExpFix
        Change_Item_in_Table(TableExpFix, TableExpFixView, dgvExpFix)

    End Sub

#End Region

#Region "Expense variable"
    ''' <summary>
    ''' Shows the summary of the selected variable-expense rows in lblTabExpVarSummary on each
    ''' selection change.
    ''' </summary>
    Private Sub dgvExpVar_SelectionChanged(sender As Object, e As EventArgs) Handles dgvExpVar.SelectionChanged
        Show_Summary(dgvExpVar, lblTabExpVarSummary)
    End Sub

    ''' <summary>
    ''' First step of deleting a variable-expense row; it must run before dgvExpVar_UserDeletedRow,
    ''' which reads the FirstSelIdx stored here.
    ''' </summary>
    Private Sub dgvExpVar_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvExpVar.UserDeletingRow
        FirstSelIdx = -1
        Determine_FirstSelIdxGrid(FirstSelIdx, dgvExpVar)

        If dgvExpVar.ColumnCount = 7 Then
            'Berechne die Spaltenbreiten in Prozent
            MainOptions.ColWidthExpVar_Categ = CSng(dgvExpVar.Columns(1).Width / dgvExpVar.Size.Width)
            MainOptions.ColWidthExpVar_SubCateg = CSng(dgvExpVar.Columns(2).Width / dgvExpVar.Size.Width)
            MainOptions.ColWidthExpVar_Remarks = CSng(dgvExpVar.Columns(3).Width / dgvExpVar.Size.Width)
            MainOptions.ColWidthExpVar_Date = CSng(dgvExpVar.Columns(4).Width / dgvExpVar.Size.Width)
            MainOptions.ColWidthExpVar_Amount = CSng(dgvExpVar.Columns(5).Width / dgvExpVar.Size.Width)
            MainOptions.ColWidthExpVar_Curr = CSng(dgvExpVar.Columns(6).Width / dgvExpVar.Size.Width)

            'Speicher die Sortierung
            MainOptions.SortExpVarColumn = CType(dgvExpVar.SortedColumn.Index, Integer)
            MainOptions.SortExpVarDirection = CType(dgvExpVar.SortOrder, Integer)
        End If

        'Remove the selected items from the TableExpVar
        Remove_Items_from_Table(TableExpVar, TableExpVarView, dgvExpVar)

    End Sub

    ''' <summary>
    ''' Second step: TableExpVar is shown again and the selection is placed from FirstSelIdx.
    ''' </summary>
    Private Sub dgvExpVar_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvExpVar.UserDeletedRow
        'Show the table TableExpVar on the DeviceKind of gridview dgvExpVar
        Show_Table(TableExpVar, TableExpVarView, dgvExpVar)

        'Select the last item of the TableExpVar before the first selected row before the deletion on the GridView dgvExpVar
        Select_LastItemBeforeSelIdxGrid(FirstSelIdx, dgvExpVar)

    End Sub

    ''' <summary>
    ''' Mono's grid removes the selected rows on the Del key without raising UserDeletingRow and
    ''' UserDeletedRow, so the key takes here the path that .NET gives it.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Del reaches a grid only if that grid has the focus. The deleting and deleted handlers
        ' are called one after the other with Nothing as event args, which neither of them reads.
        ' Returning True marks the key as handled so the grid does not act on it again. Any other
        ' key, or focus elsewhere, goes to the base form.
        If keyData = Keys.Delete And dgvIncome.Focused Then
            dgvIncome_UserDeletingRow(dgvIncome, Nothing)
            dgvIncome_UserDeletedRow(dgvIncome, Nothing)
        ElseIf keyData = Keys.Delete And dgvExpFix.Focused Then
            dgvExpFix_UserDeletingRow(dgvExpFix, Nothing)
            dgvExpFix_UserDeletedRow(dgvExpFix, Nothing)
        ElseIf keyData = Keys.Delete And dgvExpVar.Focused Then
            dgvExpVar_UserDeletingRow(dgvExpVar, Nothing)
            dgvExpVar_UserDeletedRow(dgvExpVar, Nothing)
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Mono's grid does not open a column header cell's ContextMenuStrip on a right-click, so the
    ''' header's menu is opened here, as .NET does.
    ''' </summary>
    Private Sub GridView_MouseUp(sender As Object, e As MouseEventArgs) Handles dgvIncome.MouseUp, dgvExpFix.MouseUp, dgvExpVar.MouseUp, dgvRewPoints.MouseUp
        ' sender is typed Object, so HitTest and Columns are resolved at run time on whichever of
        ' the four grids raised the event, dgvRewPoints included.
        Dim Hit As DataGridView.HitTestInfo = sender.HitTest(e.X, e.Y)
        If e.Button = MouseButtons.Right And Hit.Type = DataGridViewHitTestType.ColumnHeader Then
            ' The header cell's menu opens at the click point, given in the grid's own
            ' coordinates.
            sender.Columns(Hit.ColumnIndex).HeaderCell.ContextMenuStrip.Show(sender, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' A double-click on a variable-expense row runs the edit button's handler.
    ''' </summary>
    Private Sub dgvExpVar_DoubleClick(sender As Object, e As EventArgs) Handles dgvExpVar.DoubleClick
        btnExpVarEdit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same calculation as lblTabExpFixAmount_TextChanged, so a change to either expense label
    ''' recomputes the combined total.
    ''' </summary>
    Private Sub lblTabExpVarAmount_TextChanged(sender As Object, e As EventArgs) Handles lblTabExpVarAmount.TextChanged
        If lblTabExpFixAmount.Text <> "Error" And lblTabExpFixAmount.Text <> "Fehler" And lblTabExpVarAmount.Text <> "Error" And lblTabExpVarAmount.Text <> "Fehler" Then
            If lblTabExpFixAmount.Text <> "" And lblTabExpVarAmount.Text <> "" Then
                lblSumExpAmount.Text = Format(CType(lblTabExpFixAmount.Text, Single) + CType(lblTabExpVarAmount.Text, Single), "0.00")
            Else
                lblSumExpAmount.Text = ""
            End If
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    lblSumExpAmount.Text = "Fehler"
                Case "English"
                    lblSumExpAmount.Text = "Error"
                Case Else
                    lblSumExpAmount.Text = "Error"
            End Select
        End If
    End Sub

#End Region


End Class
