Imports System.ComponentModel
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '###############################################################################################################################################
    '   Variables
    '###############################################################################################################################################

    '   Needed for Evaluation


    '###############################################################################################################################################
    '   Functions
    '###############################################################################################################################################

    '   Function which opens the Options window
    Private Sub Open_Options(ByRef FormOptions As frmOptions)
        '   Variables
        Dim ShowIndex As Integer

        '   If the default column width was changed, then the current column width is used as the new default one
        FormOptions.DefColumnWidth = False

        '   Store the selected period to restore it after changing languages etc
        ShowIndex = cmbShow.SelectedIndex

        '   Store their current sort direction in the main parameter settings
        If dgvIncome.ColumnCount = 7 Then
            ' The sort column and direction are kept in MainOptions so Show_Table can apply them
            ' again after the options dialog rebinds the grids. The column-count test reads the
            ' sort state only once the grid has its seven bound columns.
            MainOptions.SortIncColumn = dgvIncome.SortedColumn.Index
            MainOptions.SortIncDirection = dgvIncome.SortOrder
        End If

        If dgvExpFix.ColumnCount = 7 Then
            MainOptions.SortExpFixColumn = dgvExpFix.SortedColumn.Index
            MainOptions.SortExpFixDirection = dgvExpFix.SortOrder
        End If

        If dgvExpVar.ColumnCount = 7 Then
            MainOptions.SortExpVarColumn = dgvExpVar.SortedColumn.Index
            MainOptions.SortExpVarDirection = dgvExpVar.SortOrder
        End If

        If tabTableMain.TabCount = 4 Then
            If dgvRewPoints.ColumnCount = 3 Then
                MainOptions.SortRewColumn = dgvRewPoints.SortedColumn.Index
                MainOptions.SortRewDirection = dgvRewPoints.SortOrder
            End If
        End If

        '   Store the selected tab
        MainOptions.SelectedTab = tabTableMain.SelectedTab.Name

        '   Open the options and write current options (default ones are read at start of application)
        FormOptions.ShowDialog()

        ' Currency and language are taken over before SetFormSize and before the tables are
        ' redrawn, so the redrawn tables and labels use the new settings.
        SetCurrencyMain()

        '   Take over language
        SetLanguageMain()

        '   Take over dataType and language in all tables
        SetFormSize(FormOptions.DefColumnWidth)

        '   The new language is not immediately accessed in Show_Table by MainOptions.Language. The Tables still have their old currency (e.g. EUR)
        If ShowIndex <> -1 Then
            '   Set the combobox to its original selected index
            cmbShow.SelectedIndex = ShowIndex
        Else
            '   Show the new table
            Show_Table(TableIncome, TableIncomeView, dgvIncome)
            ' With no period selected, nothing else redraws the tables, so all three are shown
            ' again directly.
            Show_Table(TableExpFix, TableExpFixView, dgvExpFix)
            Show_Table(TableExpVar, TableExpVarView, dgvExpVar)
        End If

        '   If a table is not displayed, then the DefaultCurrency can be changed for that table, 
        '   which should be changed in Show_Table. But then the changes are not displayed and unknown.
        '   It is not displayed right now but has already changes. If changed later, then it is wrong.

        '   Set reward points table if necessary
        If MainOptions.ShowRewardPoints = False And tabTableMain.TabPages.Count > 3 Then
            ' The reward points tab is the only optional page. Three pages means it is hidden and
            ' four means it is shown, so it is only removed or added when its state actually
            ' differs.
            tabTableMain.TabPages.Remove(tabRewPoints)
        ElseIf MainOptions.ShowRewardPoints = True And tabTableMain.TabPages.Count = 3 Then
            tabTableMain.TabPages.Add(tabRewPoints)
        End If
        ' Called whether or not the tab was added or removed.
        Show_Table_RewardPoints()

        '   Set the last selected tab
        If MainOptions.SelectedTab = "tabExpFix" Then
            tabTableMain.SelectedTab = tabTableMain.TabPages("tabExpFix")
        ElseIf MainOptions.SelectedTab = "tabExpVar" Then
            tabTableMain.SelectedTab = tabTableMain.TabPages("tabExpVar")
        ElseIf MainOptions.SelectedTab = "tabRewPoints" Then
            If MainOptions.ShowRewardPoints Then
                tabTableMain.SelectedTab = tabTableMain.TabPages("tabRewPoints")
            Else
                ' The stored tab was reward points but that tab is now hidden, so income is
                ' selected instead.
                tabTableMain.SelectedTab = tabTableMain.TabPages("tabIncome")
            End If
        Else
            tabTableMain.SelectedTab = tabTableMain.TabPages("tabIncome")
        End If

        '   Take over categories
        Set_Categories()
        ' Subcategories are set after categories.
        Set_SubCategories()

        '   Set focus to category textbox
        cmbCategory.Focus()

        '   Clear amount
        txtNewItemAmount.Text = ""

        '   Update/change all open forms
        If Not IsNothing(FormEvaluation) Then FormEvaluation.Basic_Settings_Evaluation()
        ' The evaluation form is updated only while it exists.
        If Not IsNothing(FormEvaluation) Then
            '   Set new language
            FormEvaluation.SetLanguageEvaluation()

            '   Update StatusBar of the Evaluation
            FormEvaluation.Update_StatusBar()

            '   Update Data to Evaluate
            FormEvaluation.Update_EvalData()

            '   Update Legend
            FormEvaluation.ShowLegendEvaluation()
        End If
    End Sub



    '├────────────────────────────────────────────────────────────────────────────────────────────────────────────
    '   Write table to gridview
    '├────────────────────────────────────────────────────────────────────────────────────────────────────────────
    Public Sub Show_Table(ByVal Table As DataTable, ByRef TableView As DataTable, ByRef GridView As DataGridView)

        '   Variables
        Dim Total As Double = 0     '   The total of the table
        Dim TotalLabel As Label     '   The total instance

        '   Update column width to process resized columns
        If dgvIncome.ColumnCount = 7 And dgvIncome.Size.Width > 0 Then
            ' Widths are stored as fractions of the grid width so they scale when the grid is
            ' resized. For example, a 150 px column in a 600 px grid is stored as 0.25. The
            ' Size.Width > 0 test avoids dividing by zero while the grid has no width yet.
            MainOptions.ColWidthInc_Categ = dgvIncome.Columns.Item(1).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_SubCateg = dgvIncome.Columns.Item(2).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_Remarks = dgvIncome.Columns.Item(3).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_Date = dgvIncome.Columns.Item(4).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_Amount = dgvIncome.Columns.Item(5).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_Curr = dgvIncome.Columns.Item(6).Width / dgvIncome.Size.Width

            '   Store also the columns of the default sort order
            MainOptions.SortIncColumn = dgvIncome.SortedColumn.Index
            MainOptions.SortIncDirection = dgvIncome.SortOrder
        End If
        ' All three grids store their widths and sort state before any of them is rebound, so a
        ' resize in any grid survives a redraw of another.
        If dgvExpFix.ColumnCount = 7 And dgvExpFix.Size.Width > 0 Then
            MainOptions.ColWidthExpFix_Categ = dgvExpFix.Columns.Item(1).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_SubCateg = dgvExpFix.Columns.Item(2).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_Remarks = dgvExpFix.Columns.Item(3).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_Date = dgvExpFix.Columns.Item(4).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_Amount = dgvExpFix.Columns.Item(5).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_Curr = dgvExpFix.Columns.Item(6).Width / dgvExpFix.Size.Width

            '   Store also the columns of the default sort order
            MainOptions.SortExpFixColumn = dgvExpFix.SortedColumn.Index
            MainOptions.SortExpFixDirection = dgvExpFix.SortOrder
        End If
        If dgvExpVar.ColumnCount = 7 And dgvExpVar.Size.Width > 0 Then
            MainOptions.ColWidthExpVar_Categ = dgvExpVar.Columns.Item(1).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_SubCateg = dgvExpVar.Columns.Item(2).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_Remarks = dgvExpVar.Columns.Item(3).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_Date = dgvExpVar.Columns.Item(4).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_Amount = dgvExpVar.Columns.Item(5).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_Curr = dgvExpVar.Columns.Item(6).Width / dgvExpVar.Size.Width

            '   Store also the columns of the default sort order
            MainOptions.SortExpVarColumn = dgvExpVar.SortedColumn.Index
            MainOptions.SortExpVarDirection = dgvExpVar.SortOrder
        End If

        '   Transfer table to view
        Transfer_Table_To_TableView(Table, TableView, MainStartDate, MainEndDate, True)

        '   Show the gridview with the tableView 
        ' Mono binds a grid again when its handle is created (a tab page shown the first time) and
        ' so drops the column settings below; creating the handle first keeps them, as on .NET.
        If Not GridView.IsHandleCreated Then GridView.Handle.ToString()
        GridView.DataSource = TableView

        '   Hide the ID-Column of the 2D-Field
        GridView.Columns(0).Visible = False


        '   ---  Remarks  ---
        If MainOptions.Remarks Then
            '   Show remarks is checked: Show column remarks
            GridView.Columns(3).Visible = True
        Else
            '   Show remarks is not checked: Hide column remarks
            GridView.Columns(3).Visible = False

            '   If they are the last carryover criteriums, then take other 1:Categ when none is left
            If MainOptions.SortIncColumn = 3 Then
                '   If Carryover is still Remarks, then set it to Category
                MainOptions.SortIncColumn = 1
                ' A direction value of 1 is SortOrder.Ascending. When remarks are hidden, a sort
                ' still on the remarks column (3) moves to category (1), ascending. This is done
                ' for all three tables, not only the grid being shown.
                MainOptions.SortIncDirection = 1
            End If
            If MainOptions.SortExpFixColumn = 3 Then
                '   If Carryover is still Remarks, then set it to Category
                MainOptions.SortExpFixColumn = 1
                MainOptions.SortExpFixDirection = 1
            End If
            If MainOptions.SortExpVarColumn = 3 Then
                '   If Carryover is still Remarks, then set it to Category
                MainOptions.SortExpVarColumn = 1
                MainOptions.SortExpVarDirection = 1
            End If

        End If

        '   ---  Amount  ---
        '   Amount should be shown with two decimal places
        GridView.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The amount is displayed with exactly two decimals. For example, 12.5 shows as 12.50.
        GridView.Columns(5).DefaultCellStyle.Format = "0.00"

        '   Align the currency to the right
        GridView.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        '   ---  Column Width  ---
        If GridView.Name = "dgvIncome" Then
            ' The stored fraction is multiplied by the current grid width and taken as a whole
            ' pixel count. For example, 0.25 × 800 gives 200 px.
            GridView.Columns.Item(1).Width = MainOptions.ColWidthInc_Categ * dgvIncome.Width
            GridView.Columns.Item(2).Width = MainOptions.ColWidthInc_SubCateg * dgvIncome.Width
            GridView.Columns.Item(3).Width = Math.Max(5, MainOptions.ColWidthInc_Remarks * dgvIncome.Width)
            GridView.Columns.Item(4).Width = MainOptions.ColWidthInc_Date * dgvIncome.Width
            GridView.Columns.Item(5).Width = MainOptions.ColWidthInc_Amount * dgvIncome.Width
            GridView.Columns.Item(6).Width = MainOptions.ColWidthInc_Curr * dgvIncome.Width

            '   Label for total
            TotalLabel = lblTabIncAmount

            '   Sort the table in the last selected order
            If MainOptions.SortIncDirection = 1 Then
                GridView.Sort(GridView.Columns(MainOptions.SortIncColumn), System.ComponentModel.ListSortDirection.Ascending)
            Else
                ' Every direction other than 1 sorts descending. This includes SortOrder.None (0).
                GridView.Sort(GridView.Columns(MainOptions.SortIncColumn), System.ComponentModel.ListSortDirection.Descending)
            End If

            Show_ContextCarryOver()

        ElseIf GridView.Name = "dgvExpFix" Then
            GridView.Columns.Item(1).Width = MainOptions.ColWidthExpFix_Categ * dgvExpFix.Width
            GridView.Columns.Item(2).Width = MainOptions.ColWidthExpFix_SubCateg * dgvExpFix.Width
            GridView.Columns.Item(3).Width = Math.Max(5, MainOptions.ColWidthExpFix_Remarks * dgvExpFix.Width)
            GridView.Columns.Item(4).Width = MainOptions.ColWidthExpFix_Date * dgvExpFix.Width
            GridView.Columns.Item(5).Width = MainOptions.ColWidthExpFix_Amount * dgvExpFix.Width
            GridView.Columns.Item(6).Width = MainOptions.ColWidthExpFix_Curr * dgvExpFix.Width

            '   Label for total
            TotalLabel = lblTabExpFixAmount

            '   Sort the table in the last selected order
            If MainOptions.SortExpFixDirection = 1 Then
                GridView.Sort(GridView.Columns(MainOptions.SortExpFixColumn), System.ComponentModel.ListSortDirection.Ascending)
            Else
                GridView.Sort(GridView.Columns(MainOptions.SortExpFixColumn), System.ComponentModel.ListSortDirection.Descending)
            End If

            Show_ContextCarryOver()

        ElseIf GridView.Name = "dgvExpVar" Then
            GridView.Columns.Item(1).Width = MainOptions.ColWidthExpVar_Categ * dgvExpVar.Width
            GridView.Columns.Item(2).Width = MainOptions.ColWidthExpVar_SubCateg * dgvExpVar.Width
            GridView.Columns.Item(3).Width = Math.Max(5, MainOptions.ColWidthExpVar_Remarks * dgvExpVar.Width)
            GridView.Columns.Item(4).Width = MainOptions.ColWidthExpVar_Date * dgvExpVar.Width
            GridView.Columns.Item(5).Width = MainOptions.ColWidthExpVar_Amount * dgvExpVar.Width
            GridView.Columns.Item(6).Width = MainOptions.ColWidthExpVar_Curr * dgvExpVar.Width

            '   Label for total
            TotalLabel = lblTabExpVarAmount

            '   Sort the table in the last selected order
            If MainOptions.SortExpVarDirection = 1 Then
                GridView.Sort(GridView.Columns(MainOptions.SortExpVarColumn), System.ComponentModel.ListSortDirection.Ascending)
            Else
                GridView.Sort(GridView.Columns(MainOptions.SortExpVarColumn), System.ComponentModel.ListSortDirection.Descending)
            End If
        End If

        '   Add Context menues to the header
        GridView.Columns(1).HeaderCell.ContextMenuStrip = cmnContextHeader
        ' Column 0 (the ID) is hidden and gets no header menu. Columns 1 to 6 are category,
        ' subcategory, remarks, date, amount and currency.
        GridView.Columns(2).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(3).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(4).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(5).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(6).HeaderCell.ContextMenuStrip = cmnContextHeader

        '   Calculate Total and show it
        OverallTotal(TableView, Total)

        '   If not all currencies are the same, then no total is computed
        If Total > -1 Then
            ' OverallTotal returns the total through its ByRef argument. A value of -1 or less is
            ' shown as an error text instead of an amount.
            TotalLabel.Text = Format(Total, "0.00")
        Else
            ' Any language other than "Deutsch" falls back to the English text.
            Select Case MainOptions.Language
                Case "Deutsch"
                    TotalLabel.Text = "Fehler"
                Case "English"
                    TotalLabel.Text = "Error"
                Case Else
                    '   Language should be English then as else language
                    TotalLabel.Text = "Error"
            End Select
        End If

    End Sub

    '├──────────────────────────────────────────────────────────────────
    '   Set ColumnWidth of the GridView
    '├──────────────────────────────────────────────────────────────────
    Private Sub Set_ColumnWidth()

        '   Variable
        Dim Font As Font
        Dim FontGraphics As Graphics
        Dim SizeCurr As Single
        Dim SizeAmount As Single

        '   Set Font and Graphic
        Font = dgvIncome.Font   '   Is the same for each table
        ' The income grid's font is used to measure the minimum widths for all three grids.
        FontGraphics = dgvIncome.CreateGraphics

        SizeCurr = FontGraphics.MeasureString("WWW", Font).Width
        SizeAmount = FontGraphics.MeasureString("WWW.WW", Font).Width
        FontGraphics.Dispose()

        '   ---  Income  ---
        If dgvIncome.ColumnCount = 7 Then '   Entpricht Not Nothing
            dgvIncome.Columns.Item(1).Width = MainOptions.ColWidthInc_Categ * dgvIncome.Width
            dgvIncome.Columns.Item(2).Width = MainOptions.ColWidthInc_SubCateg * dgvIncome.Width
            dgvIncome.Columns.Item(3).Width = Math.Max(5, MainOptions.ColWidthInc_Remarks * dgvIncome.Width)
            dgvIncome.Columns.Item(4).Width = MainOptions.ColWidthInc_Date * dgvIncome.Width

            '   Amount
            If MainOptions.ColWidthInc_Amount * dgvIncome.Width < SizeAmount Then
                dgvIncome.Columns.Item(5).Width = SizeAmount
            Else
                dgvIncome.Columns.Item(5).Width = MainOptions.ColWidthInc_Amount * dgvIncome.Width
            End If

            '   Currency
            If MainOptions.ColWidthInc_Curr * dgvIncome.Width < SizeCurr Then
                dgvIncome.Columns.Item(6).Width = SizeCurr
            Else
                dgvIncome.Columns.Item(6).Width = MainOptions.ColWidthInc_Curr * dgvIncome.Width
            End If
        End If

        '   ---  Expenses fix  ---
        If dgvExpFix.ColumnCount = 7 Then '   Entpricht Not Nothing
            dgvExpFix.Columns.Item(1).Width = MainOptions.ColWidthExpFix_Categ * dgvExpFix.Width
            dgvExpFix.Columns.Item(2).Width = MainOptions.ColWidthExpFix_SubCateg * dgvExpFix.Width
            dgvExpFix.Columns.Item(3).Width = Math.Max(5, MainOptions.ColWidthExpFix_Remarks * dgvExpFix.Width)
            dgvExpFix.Columns.Item(4).Width = MainOptions.ColWidthExpFix_Date * dgvExpFix.Width

            '   Amount
            If MainOptions.ColWidthExpFix_Amount * dgvExpFix.Width < SizeAmount Then
                dgvExpFix.Columns.Item(5).Width = SizeAmount
            Else
                dgvExpFix.Columns.Item(5).Width = MainOptions.ColWidthExpFix_Amount * dgvExpFix.Width
            End If
            '   Currency
            If MainOptions.ColWidthExpFix_Curr * dgvExpFix.Width < SizeCurr Then
                dgvExpFix.Columns.Item(6).Width = SizeCurr
            Else
                dgvExpFix.Columns.Item(6).Width = MainOptions.ColWidthExpFix_Curr * dgvExpFix.Width
            End If
        End If

        '   ---  Expenses  ---
        If dgvExpVar.ColumnCount = 7 Then '   Entpricht Not Nothing
            dgvExpVar.Columns.Item(1).Width = MainOptions.ColWidthExpVar_Categ * dgvExpVar.Width
            dgvExpVar.Columns.Item(2).Width = MainOptions.ColWidthExpVar_SubCateg * dgvExpVar.Width
            dgvExpVar.Columns.Item(3).Width = Math.Max(5, MainOptions.ColWidthExpVar_Remarks * dgvExpVar.Width)
            dgvExpVar.Columns.Item(4).Width = MainOptions.ColWidthExpVar_Date * dgvExpVar.Width

            '   Amount
            If MainOptions.ColWidthExpVar_Amount * dgvExpVar.Width < SizeAmount Then
                dgvExpVar.Columns.Item(5).Width = SizeAmount
            Else
                dgvExpVar.Columns.Item(5).Width = MainOptions.ColWidthExpVar_Amount * dgvExpVar.Width
            End If

            '   Currency
            If MainOptions.ColWidthExpVar_Curr * dgvExpVar.Width < SizeCurr Then
                dgvExpVar.Columns.Item(6).Width = SizeCurr
            Else
                dgvExpVar.Columns.Item(6).Width = MainOptions.ColWidthExpVar_Curr * dgvExpVar.Width
            End If
        End If

        '   ---  Options Reward Points  ---
        If tabTableMain.TabCount = 4 Then     '   If Reward Points Table is not displayed, then there are no 4 Tabs
            If dgvRewPoints.ColumnCount = 3 Then
                dgvRewPoints.Columns.Item(0).Width = MainOptions.ColWidthRewName * dgvRewPoints.Width
                dgvRewPoints.Columns.Item(1).Width = MainOptions.ColWidthRewBalance * dgvRewPoints.Width
                dgvRewPoints.Columns.Item(2).Width = MainOptions.ColWidthRewLink * dgvRewPoints.Width
            End If
        End If

    End Sub

    '├──────────────────────────────────────────────────────────────────
    '   Add New Item to table with Category textsubcategory remark amount DateOrder DateEntry
    '├──────────────────────────────────────────────────────────────────
    Private Sub Add_Item_to_Table(ByRef Table As DataTable, ByRef NewId As Integer)

        '   Variables
        Dim rowNewItem As DataRow = Nothing

        '   Get the latest Table row which was clicked
        rowNewItem = Table.NewRow

        '   ---  NewId einfügen --- evtl>C+1 aber mit NewId der NewId überschreiben
        '   Set new id to -1 which will lead for sake in failure if not overwritten
        NewId = -1
        ' The new ID is the ID of the last row plus one, so IDs stay unique only while the last
        ' row holds the highest ID. For example, a last ID of 41 gives 42, and an empty table
        ' gives 0. NewId returns the ID to the caller.
        If Not IsNothing(Table) Then
            If Table.Rows.Count > 0 Then
                '   Set new ID to Last ID of the table + 1
                rowNewItem(0) = Table.Rows(Table.Rows.Count - 1)(0) + 1
            Else
                rowNewItem(0) = 0
            End If
        Else
            rowNewItem(0) = 0
        End If
        '   Set newId
        NewId = rowNewItem(0)

        '   ---  Cat, Subcat, Remarks  ---
        '   Default values e.g. Kategorie. shall transmit into an empty string
        If cmbCategory.Text.ToLower = "kategorie" Or
             cmbCategory.Text.ToLower = "category" Or
             cmbCategory.Text.ToLower = "kategorie." Or
             cmbCategory.Text.ToLower = "category." Or
             cmbCategory.Text.ToLower = "kategorie.." Or
             cmbCategory.Text.ToLower = "category.." Or
             cmbCategory.Text.ToLower.Contains("kategorie...") Or
             cmbCategory.Text.ToLower.Contains("category...") Then
            ' Placeholder texts in German or English are stored as an empty category. The text is
            ' lowercased first, so matching ignores case. Any text containing the placeholder with
            ' three dots also counts as a placeholder.
            rowNewItem(1) = ""              '   Cat "" means empty cell
        Else
            rowNewItem(1) = cmbCategory.Text
        End If

        If cmbSubCategory.Text.ToLower = "unterkategorie" Or
             cmbSubCategory.Text.ToLower = "unterkategorie." Or
             cmbSubCategory.Text.ToLower = "unterkategorie.." Or
             cmbSubCategory.Text.ToLower.Contains("unterkategorie...") Or
                cmbSubCategory.Text.ToLower = "sub-category" Or
                cmbSubCategory.Text.ToLower = "sub-category." Or
                cmbSubCategory.Text.ToLower = "sub-category.." Or
                cmbSubCategory.Text.ToLower.Contains("sub-category...") Or
                cmbSubCategory.Text.ToLower = "sub category" Or
                cmbSubCategory.Text.ToLower = "sub category." Or
                cmbSubCategory.Text.ToLower = "sub category.." Or
                cmbSubCategory.Text.ToLower.Contains("sub category...") Or
                cmbSubCategory.Text.ToLower = "subcategory" Or
                cmbSubCategory.Text.ToLower = "subcategory." Or
                cmbSubCategory.Text.ToLower = "subcategory.." Or
                cmbSubCategory.Text.ToLower.Contains("subcategory...") Then
            ' Same rule as the category: subcategory placeholders in both languages and spellings
            ' become an empty cell.
            rowNewItem(2) = ""          '   SubCat "" means empty cell
        Else
            rowNewItem(2) = cmbSubCategory.Text
        End If

        If MainOptions.Remarks Then
            '   Remark
            If txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen" Or
                 txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen." Or
                 txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen.." Or
                 txtNewItemRemarks.Text.ToLower.Contains("bemerkungen...") Or
                    txtNewItemRemarks.Text.Trim.ToLower = "remarks" Or
                    txtNewItemRemarks.Text.Trim.ToLower = "remarks." Or
                    txtNewItemRemarks.Text.Trim.ToLower = "remarks.." Or
                    txtNewItemRemarks.Text.ToLower.Contains("remarks...") Then
                ' Exact matches are compared after Trim, so surrounding blanks do not defeat the
                ' placeholder test. The three-dot form is matched by Contains.
                rowNewItem(3) = ""      '   Reamarks "" means empty cell
            Else
                rowNewItem(3) = txtNewItemRemarks.Text
            End If
        Else
            ' While remarks are switched off, a new row never carries a remark.
            rowNewItem(3) = ""      '   Reamarks "" means empty cell because show remarks is unchecked
        End If
        '   DateOrder
        rowNewItem(4) = dtpDate.Value

        ' CSng parses with the current culture and throws on empty or non-numeric text. The amount
        ' is then rounded to two decimals as text. For example, 3.456 becomes "3.46", or "3,46" in
        ' a German culture.
        rowNewItem(5) = Format(CSng(txtNewItemAmount.Text), "0.00")   '   Format gibt String zurück und CSng gibt Single zurück
        ' The row takes the default currency in force at the time of entry. Later currency changes
        ' do not alter it here.
        rowNewItem(6) = MainOptions.DefCurr.Name

        '   Add to table to end
        Table.Rows.Add(rowNewItem)

        '   Update Data to Evaluate: If MainStartDate, MainEndDate, PreviousPeriod shall be calculated then
        '   update them when changed
        If cmbShow.SelectedIndex = 4 Then
            ' Only with period index 4 are MainStartDate and MainEndDate widened to include the
            ' new date. For example, an entry before the current start date becomes the new start
            ' date.
            If rowNewItem(4) < MainStartDate Then
                MainStartDate = rowNewItem(4)
            End If
            If rowNewItem(4) > MainEndDate Then
                MainEndDate = rowNewItem(4)
            End If
        End If

    End Sub

    '├──────────────────────────────────────────────────────────────────
    '   Select Item in gridview
    '├──────────────────────────────────────────────────────────────────
    Private Sub Select_Item_In_GridView(ByVal Table As DataTable, ByVal ID As Integer, ByRef GridView As DataGridView)

        '   Variables
        Dim i As Integer = 0
        Dim IndexRowEditItem As Integer = -1                '   Row index of the edit dialog item

        ' An ID of -1 means no item to select. This matches the -1 that Add_Item_to_Table sets
        ' before a real ID is assigned.
        If IsNothing(Table) = False And ID <> -1 Then

            ' - - - Identify position of edit dialog item - - 
            If GridView.RowCount > 0 Then
                '   First deselect previously selected rows
                For i = 0 To GridView.Rows.Count - 1
                    ' All rows are deselected first, so exactly one row ends up selected.
                    GridView.Rows(i).Selected = False
                Next

                '   Get the position in table of the item which is marked to edit
                For i = 0 To GridView.Rows.Count - 1
                    ' The ID is compared against hidden column 0 of each displayed row. This finds
                    ' the item in its current sorted position, not its table position.
                    If ID = GridView.Rows(i).Cells(0).Value Then
                        IndexRowEditItem = i
                        Exit For
                    End If
                Next

                '   Select eidt dialog item
                If IndexRowEditItem > -1 Then
                    GridView.Rows(IndexRowEditItem).Selected = True
                Else
                    ' If the ID is not in the grid, the first row is selected instead.
                    GridView.Rows(0).Selected = True
                End If
                ' The current cell is set in column 1, because column 0 is hidden and a hidden
                ' column cannot hold the current cell. Setting it also scrolls the selected row
                ' into view.
                GridView.CurrentCell = GridView.Item(1, GridView.SelectedRows(0).Index)
            End If

        End If

    End Sub

End Class
