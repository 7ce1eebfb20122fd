' Holds part of the main window's logic: it derives the profit label from the income and expense
' sum labels, and builds a localized three-column reward-points view from TableRewPoints, binding
' it to dgvRewPoints with stored widths and sort order. It also selects the grid row under a right
' click and maintains carry-over DataTables. Carry-over rows use column 0 category, 1
' sub-category, 2 remarks, 3 date, 4 amount, 5 currency and 6 interval. A carry-over row is tied
' to a grid row by category, sub-category, amount and currency, so SelIdx_CarryOverTable yields
' the index that Change_CarryOverInterval expects, with -1 meaning a new row is built from the
' selected grid row. All of these methods read MainOptions for language, column widths, sort
' settings and carry-over flags.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not on the finalizer path where
            ' disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.

    Private Sub Update_ProfitOverview()
        ' A sum label may hold a localized error word instead of a number, and any of the four
        ' words sends the profit to the error branch. And, unlike AndAlso, evaluates every
        ' comparison.
        If lblSumIncAmount.Text <> "Error" And lblSumIncAmount.Text <> "Fehler" And lblSumExpAmount.Text <> "Error" And lblSumExpAmount.Text <> "Fehler" Then
            ' If either sum is blank the profit shows "0.00" and its colour is left as it was.
            If lblSumIncAmount.Text <> "" And lblSumExpAmount.Text <> "" Then
                ' Example: income "120.50" and expense "200" give -79.5, shown as "-79.50" and
                ' coloured red by the next check. CDbl and Format both follow the current culture.
                lblSumProfitAmount.Text = Format(CDbl(lblSumIncAmount.Text) - CDbl(lblSumExpAmount.Text), "0.00")
                If CDbl(lblSumIncAmount.Text) - CDbl(lblSumExpAmount.Text) < 0 Then
                    lblSumProfitAmount.ForeColor = Color.Red
                Else
                    lblSumProfitAmount.ForeColor = Color.Black
                End If
            Else 'Zero Values
                lblSumProfitAmount.Text = "0.00"
            End If
        Else 'SQL-Connection or other problems
            Select Case MainOptions.Language
                Case "Deutsch"
                    lblSumProfitAmount.Text = "Fehler"
                Case "English"
                    lblSumProfitAmount.Text = "Error"
                Case "Espanol"
                    lblSumProfitAmount.Text = "Error"
                Case Else
                    lblSumProfitAmount.Text = "Error"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The view is rebuilt from scratch on each call, copying source columns 0, 2 and 3 and
    ''' skipping column 1.
    ''' </summary>
    Private Sub Show_Table_RewardPoints() 'Punktestand anzeigen geändert auf Reward Points
        Dim RowIDX As Integer = 0
        Dim NewRow As DataRow = Nothing
        Dim Link As String = ""

        ' A new table stops repeated calls from piling up rows and columns, and the grid is
        ' rebound to it further down.
        TableRewPointsView = New DataTable

        ' Only the header text varies by language. The columns are always added as name, balance,
        ' link, so the index-based code below works for every language.
        Select Case MainOptions.Language
            Case "Deutsch"
                TableRewPointsView.Columns.Add("Name")
                TableRewPointsView.Columns.Add("Punktestand")
                TableRewPointsView.Columns.Add("Link") '3
            Case "English"
                TableRewPointsView.Columns.Add("Name")
                TableRewPointsView.Columns.Add("Balance")
                TableRewPointsView.Columns.Add("Link") '3
            Case "Espanol"
                TableRewPointsView.Columns.Add("Nombre")
                TableRewPointsView.Columns.Add("Saldo")
                TableRewPointsView.Columns.Add("Enlance") '3
            Case Else
                TableRewPointsView.Columns.Add("Name")
                TableRewPointsView.Columns.Add("Balance")
                TableRewPointsView.Columns.Add("Link") '3
        End Select

        ' A missing or empty source leaves the view with headers and no rows.
        If Not IsNothing(TableRewPoints) Then
            If TableRewPoints.Rows.Count > 0 Then
                For RowIDX = 0 To TableRewPoints.Rows.Count - 1
                    NewRow = TableRewPointsView.NewRow
                    NewRow(0) = TableRewPoints.Rows(RowIDX)(0) 'Add name to new view table
                    NewRow(1) = TableRewPoints.Rows(RowIDX)(2) 'Add balance to new view table
                    ' Line breaks in a link become spaces so each link fits on one grid line. CRLF
                    ' is replaced first as one pair, so "a" CRLF "b" becomes "a b", and stray CR
                    ' or LF characters are replaced afterwards.
                    Link = Replace(CStr(TableRewPoints.Rows(RowIDX).Item(3)), vbNewLine, " ")
                    Link = Replace(Replace(Link, vbCr, " "), vbLf, " ")
                    NewRow(2) = Link 'Add link to new view table
                    TableRewPointsView.Rows.Add(NewRow)
                Next
            End If
        End If

        ' The view is bound and styled only when the tab control has exactly four tabs. Otherwise
        ' it is built but not shown.
        If tabTableMain.TabCount = 4 Then 'Only show table if tab exists
            ' Reading Handle forces the grid's window handle to exist before the data source and
            ' column settings are applied.
            If Not dgvRewPoints.IsHandleCreated Then dgvRewPoints.Handle.ToString() ' Mono: see Show_Table
            dgvRewPoints.DataSource = TableRewPointsView
            ' The balance is right-aligned, and the link column is drawn blue and underlined like
            ' a hyperlink.
            dgvRewPoints.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvRewPoints.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
            dgvRewPoints.Columns(2).DefaultCellStyle.Font = New Font(Font, FontStyle.Underline)

            'Define col width saved in database
            dgvRewPoints.Columns(0).Width = CInt(Math.Max(5, MainOptions.ColWidthRewName * dgvRewPoints.Width)) 'Name
            ' Each stored width is a fraction of the grid width. For example, 0.25 on an 800-pixel
            ' grid gives 200 pixels. Math.Max keeps every column at least 5 pixels wide, even for
            ' zero or negative fractions.
            dgvRewPoints.Columns(1).Width = CInt(Math.Max(5, MainOptions.ColWidthRewBalance * dgvRewPoints.Width)) 'Punktestand
            dgvRewPoints.Columns(2).Width = CInt(Math.Max(5, MainOptions.ColWidthRewLink * dgvRewPoints.Width)) 'Link

            ' A direction of 1 sorts ascending and any other value sorts descending. SortRewColumn
            ' is used as a column index.
            If MainOptions.SortRewDirection = 1 Then
                dgvRewPoints.Sort(dgvRewPoints.Columns(MainOptions.SortRewColumn), System.ComponentModel.ListSortDirection.Ascending)
            Else
                dgvRewPoints.Sort(dgvRewPoints.Columns(MainOptions.SortRewColumn), System.ComponentModel.ListSortDirection.Descending)
            End If

            ' All three headers share one context menu.
            dgvRewPoints.Columns(0).HeaderCell.ContextMenuStrip = cmnContextHeader
            dgvRewPoints.Columns(1).HeaderCell.ContextMenuStrip = cmnContextHeader
            dgvRewPoints.Columns(2).HeaderCell.ContextMenuStrip = cmnContextHeader

        End If

    End Sub
    ''' <summary>
    ''' Finds the row under the click by adding up row heights, because the click position alone
    ''' does not name a row. Example with a 20-pixel header, 22-pixel rows, the first row displayed
    ''' and a click at Y=50: DataBoundSum is 50-20+22=52. Row 0 covers 20 to 42 and does not match.
    ''' Row 1 covers 42 to 64, so row 1 is picked, matching its on-screen span of 42 to 64.
    ''' </summary>
    Private Sub GridView_RightClick(ByRef GridView As DataGridView, e As System.Windows.Forms.MouseEventArgs)
        Dim RowIDX As Integer = 0
        Dim DataBoundSum As Single
        Dim CalcSum As Single
        Dim SelIDX As Integer = -1

        ' An empty grid leaves the selection untouched.
        If GridView.Rows.Count > 0 Then
            'Calc sum rows until first visible row
            DataBoundSum = e.Y - GridView.ColumnHeadersHeight

            'Calc sum include headerheight
            CalcSum = GridView.ColumnHeadersHeight

            'Add sum rows until first visible row
            For RowIDX = 0 To GridView.FirstDisplayedScrollingRowIndex
                ' The loop bound is inclusive, so the height of the first displayed row is added
                ' as well.
                DataBoundSum += GridView.Rows(RowIDX).Height
            Next

            'Search selected row and add sum rows until selected row
            For RowIDX = 0 To GridView.Rows.Count - 1
                ' Both bounds are inclusive, so a value exactly on a border between rows matches
                ' the upper row.
                If DataBoundSum >= CalcSum And DataBoundSum <= CalcSum + GridView.Rows(RowIDX).Height Then
                    SelIDX = RowIDX
                    Exit For
                End If
                CalcSum += GridView.Rows(RowIDX).Height
            Next

            'If mouse clicked in not filled area, search selected row
            If SelIDX = -1 Then
                ' A click below the last row falls back to the first row that is already selected,
                ' which then becomes the only selection.
                For RowIDX = 0 To GridView.Rows.Count - 1
                    If GridView.Rows(RowIDX).Selected Then
                        SelIDX = RowIDX
                        Exit For
                    End If
                Next
            End If

            'Select right clicked row
            If SelIDX > -1 Then
                ' Every row is cleared before one is set, so exactly one row ends up selected. If
                ' no row was found, the selection stays as it was.
                For RowIDX = 0 To GridView.Rows.Count - 1
                    GridView.Rows(RowIDX).Selected = False
                Next
                GridView.Rows(SelIDX).Selected = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Adds the item from the new-item input controls to a carry-over table with a default
    ''' interval. If a row with the same category, sub-category, amount and currency already exists,
    ''' only that row's date is moved.
    ''' </summary>
    Private Sub AddCarryOverItem(ByRef CarryOverTable As DataTable)
        Dim NewRow As DataRow = Nothing
        Dim AlreadyExist As Boolean = False
        Dim IDX As Integer = 0
        Dim SelIDX As Integer = 0

        If Not IsNothing(CarryOverTable) Then
            NewRow = CarryOverTable.NewRow()
            'Define category
            If cmbCategory.Text.ToLower = "kategorie" Or cmbCategory.Text.ToLower = "category" Or cmbCategory.Text.ToLower = "kategorie." Or cmbCategory.Text.ToLower = "category." Or cmbCategory.Text.ToLower = "kategorie.." Or cmbCategory.Text.ToLower = "category.." Or cmbCategory.Text.ToLower.Contains("kategorie...") Or cmbCategory.Text.ToLower.Contains("category...") Then
                ' Prompt texts in the category box, in German or English with up to two dots or
                ' containing three dots, are stored as an empty category. For example,
                ' "Category.." becomes "". The comparison is lowercased but not trimmed.
                NewRow(0) = "" 'Category
            Else
                NewRow(0) = cmbCategory.Text 'Category
            End If

            'Define sub category
            If cmbSubCategory.Text.ToLower = "unterkategorie" Or cmbSubCategory.Text.ToLower = "unterkategorie." Or cmbSubCategory.Text.ToLower = "unterkategorie.." Or cmbSubCategory.Text.ToLower.Contains("unterkategorie...") Or cmbSubCategory.Text.ToLower = "sub-category" Or cmbSubCategory.Text.ToLower = "sub-category." Or cmbSubCategory.Text.ToLower = "sub-category.." Or cmbSubCategory.Text.ToLower.Contains("sub-category...") Or cmbSubCategory.Text.ToLower = "sub category" Or cmbSubCategory.Text.ToLower = "sub category." Or cmbSubCategory.Text.ToLower = "sub category.." Or cmbSubCategory.Text.ToLower.Contains("sub category...") Or cmbSubCategory.Text.ToLower = "subcategory" Or cmbSubCategory.Text.ToLower = "subcategory." Or cmbSubCategory.Text.ToLower = "subcategory.." Or cmbSubCategory.Text.ToLower.Contains("subcategory...") Then
                ' The sub-category box gets the same placeholder handling, covering the
                ' hyphenated, spaced and joined English spellings.
                NewRow(1) = "" 'Sub-category
            Else
                NewRow(1) = cmbSubCategory.Text 'Sub-category
            End If

            'Define remarks
            If MainOptions.Remarks Then
                ' Remarks are trimmed before comparison, unlike the category fields. When the
                ' remarks option is off, the stored remarks are always empty.
                If txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen" Or txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen." Or txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen.." Or txtNewItemRemarks.Text.ToLower.Contains("bemerkungen...") Or txtNewItemRemarks.Text.Trim.ToLower = "remarks" Or txtNewItemRemarks.Text.Trim.ToLower = "remarks." Or txtNewItemRemarks.Text.Trim.ToLower = "remarks.." Or txtNewItemRemarks.Text.ToLower.Contains("remarks...") Then
                    NewRow(2) = "" 'Remarks
                Else
                    NewRow(2) = txtNewItemRemarks.Text 'Remarks
                End If
            Else
                NewRow(2) = "" 'Remarks
            End If

            NewRow(3) = dtpDate.Value.Date 'Date
            ' The amount is stored as text with two decimals. For example, 12.5 becomes "12.50"
            ' under a culture that uses a decimal point.
            NewRow(4) = Format(CSng(txtNewItemAmount.Text), "0.00") 'Amount
            NewRow(5) = MainOptions.DefCurr.Name 'Currency
            ' A new entry starts with the "1_m" interval. Existing entries keep their interval
            ' because only their date is updated.
            NewRow(6) = "1_m" 'carry-over intervall
            If CarryOverTable.Rows.Count > 0 Then
                For IDX = 0 To CarryOverTable.Rows.Count - 1
                    ' Remarks and date are not part of the match, so items that differ only in
                    ' those fields count as the same carry-over entry.
                    If CarryOverTable.Rows(IDX)(0) = NewRow(0) And CarryOverTable.Rows(IDX)(1) = NewRow(1) And CarryOverTable.Rows(IDX)(4) = NewRow(4) And CarryOverTable.Rows(IDX)(5) = NewRow(5) Then
                        AlreadyExist = True
                        SelIDX = IDX
                        Exit For
                    End If
                Next
            End If
            If AlreadyExist = False Then
                CarryOverTable.Rows.Add(NewRow)
            Else
                ' For a duplicate, the built NewRow is discarded and only the stored date changes.
                CarryOverTable.Rows(SelIDX)(3) = dtpDate.Value.Date
            End If
        End If
    End Sub

    ''' <summary>
    ''' The income grid and the fixed-expense grid each get the shared carry-over menu only when
    ''' their option is on and they contain rows. Otherwise the menu is removed.
    ''' </summary>
    Private Sub Show_ContextCarryOver()
        If MainOptions.CarryOverInc And dgvIncome.Rows.Count > 0 Then
            dgvIncome.ContextMenuStrip = cmnContextIncExpFix
        Else
            dgvIncome.ContextMenuStrip = Nothing
        End If

        If MainOptions.CarryOverExpFix And dgvExpFix.Rows.Count > 0 Then
            dgvExpFix.ContextMenuStrip = cmnContextIncExpFix
        Else
            dgvExpFix.ContextMenuStrip = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected grid row is examined. Grid columns 1, 2, 5 and 6 are compared with
    ''' table columns 0, 1, 4 and 5. The result is -1 for a missing or empty table, no selection, or
    ''' no match.
    ''' </summary>
    Private Function SelIdx_CarryOverTable(GridView As DataGridView, TableCarryOver As DataTable) As Integer
        Dim RowIDX As Integer = 0
        Dim SelIDX As Integer = -1
        Dim CarryIDX As Integer = 0

        If Not IsNothing(TableCarryOver) Then
            'Search selected row
            If GridView.Rows.Count > 0 And TableCarryOver.Rows.Count > 0 Then
                For RowIDX = 0 To GridView.Rows.Count - 1
                    If GridView.Rows(RowIDX).Selected Then
                        For CarryIDX = 0 To TableCarryOver.Rows.Count - 1
                            ' This is the same key that AddCarryOverItem uses to detect
                            ' duplicates, so an entry added there can be found here.
                            If GridView(1, RowIDX).Value = TableCarryOver.Rows(CarryIDX)(0) And GridView(2, RowIDX).Value = TableCarryOver.Rows(CarryIDX)(1) And GridView(5, RowIDX).Value = TableCarryOver.Rows(CarryIDX)(4) And GridView(6, RowIDX).Value = TableCarryOver.Rows(CarryIDX)(5) Then
                                SelIDX = CarryIDX
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            End If
        End If

        Return SelIDX
    End Function

    ''' <summary>
    ''' A SelIdx that lies in range updates an existing row's interval. Any other value, including
    ''' -1, builds a new row from the first selected grid row. The value "userdef" opens
    ''' frmCarryOverEdit instead of using Interval directly, and the interval is whatever
    ''' ItemInterval holds when the dialog closes.
    ''' </summary>
    Private Sub Change_CarryOverInterval(ByRef TableCarryOver As DataTable, GridView As DataGridView, SelIdx As Integer, Interval As String)
        Dim NewRow As DataRow = Nothing
        Dim RowIDX As Integer = 0
        ' The dialog is created on every call, even when it is never shown, and it is disposed at
        ' the end.
        Dim EditCarryOver As frmCarryOverEdit = New frmCarryOverEdit

        If Not IsNothing(TableCarryOver) Then
            ' The range check keeps the row index valid. -1 from SelIdx_CarryOverTable falls
            ' through to the branch that adds a row.
            If SelIdx > -1 And TableCarryOver.Rows.Count > 0 And SelIdx <= TableCarryOver.Rows.Count - 1 Then 'Change carry-over interval
                If Interval <> "userdef" Then
                    TableCarryOver.Rows(SelIdx)(6) = Interval
                Else 'Call frmCarryOverEdit
                    ' The dialog title is "Category - Sub-category", just one of the two, or the
                    ' dialog's default if both are empty. The amount is shown but not editable.
                    If CStr(TableCarryOver.Rows(SelIdx)(0)) <> "" Then 'Category defined
                        EditCarryOver.ItemName = CStr(TableCarryOver.Rows(SelIdx)(0)) 'Set carry-over item name
                        If CStr(TableCarryOver.Rows(SelIdx)(1)) <> "" Then 'Sub-category defined
                            EditCarryOver.ItemName &= " - " & CStr(TableCarryOver.Rows(SelIdx)(1))
                        End If
                    Else
                        If CStr(TableCarryOver.Rows(SelIdx)(1)) <> "" Then 'Sub-category defined
                            EditCarryOver.ItemName = CStr(TableCarryOver.Rows(SelIdx)(1))
                        End If
                    End If
                    EditCarryOver.ItemDate = CDate(TableCarryOver.Rows(SelIdx)(3)) 'Date
                    EditCarryOver.ItemAmount = CSng(TableCarryOver.Rows(SelIdx)(4)) 'Amount
                    EditCarryOver.ItemAmountEnabled = False
                    EditCarryOver.ItemCurr = CStr(TableCarryOver.Rows(SelIdx)(5)) 'Currency
                    EditCarryOver.ItemInterval = CStr(TableCarryOver.Rows(SelIdx)(6)) 'carry-over intervall
                    EditCarryOver.ShowDialog()
                    TableCarryOver.Rows(SelIdx)(6) = EditCarryOver.ItemInterval
                End If
            Else
                ' Grid columns 1 to 6 map to table columns 0 to 5. Only the first selected row is
                ' added, and nothing is added when no row is selected.
                If Interval <> "userdef" Then
                    If GridView.Rows.Count > 0 Then
                        For RowIDX = 0 To GridView.Rows.Count - 1
                            If GridView.Rows(RowIDX).Selected Then
                                NewRow = TableCarryOver.NewRow()
                                NewRow(0) = GridView(1, RowIDX).Value 'Kategorie
                                NewRow(1) = GridView(2, RowIDX).Value 'Unterkategorie
                                ' A hidden remarks column is stored as empty, matching
                                ' AddCarryOverItem when the remarks option is off.
                                If GridView(3, RowIDX).Visible Then
                                    NewRow(2) = GridView(3, RowIDX).Value 'Bemerkung
                                Else
                                    NewRow(2) = ""
                                End If
                                NewRow(3) = GridView(4, RowIDX).Value 'Datum
                                NewRow(4) = GridView(5, RowIDX).Value 'Betrag
                                NewRow(5) = GridView(6, RowIDX).Value 'Waehrung
                                NewRow(6) = Interval

                                TableCarryOver.Rows.Add(NewRow)
                                Exit For
                            End If
                        Next
                    End If
                Else 'Call frmCarryOverEdit
                    ' Builds the same row as the branch above, but the interval comes from the
                    ' dialog, which starts at "1_m".
                    If GridView.Rows.Count > 0 Then
                        For RowIDX = 0 To GridView.Rows.Count - 1
                            If GridView.Rows(RowIDX).Selected Then
                                NewRow = TableCarryOver.NewRow()
                                NewRow(0) = GridView(1, RowIDX).Value 'Kategorie
                                NewRow(1) = GridView(2, RowIDX).Value 'Unterkategorie
                                If GridView(3, RowIDX).Visible Then
                                    NewRow(2) = GridView(3, RowIDX).Value 'Bemerkung
                                Else
                                    NewRow(2) = ""
                                End If
                                NewRow(3) = GridView(4, RowIDX).Value 'Datum
                                NewRow(4) = GridView(5, RowIDX).Value 'Betrag
                                NewRow(5) = GridView(6, RowIDX).Value 'Waehrung

                                If CStr(NewRow(0)) <> "" Then 'Category defined
                                    EditCarryOver.ItemName = CStr(NewRow(0)) 'Set carry-over item name
                                    If CStr(NewRow(1)) <> "" Then 'Sub-category defined
                                        EditCarryOver.ItemName &= " - " & CStr(NewRow(1))
                                    End If
                                Else
                                    If CStr(NewRow(1)) <> "" Then 'Sub-category defined
                                        EditCarryOver.ItemName = CStr(NewRow(1))
                                    End If
                                End If
                                EditCarryOver.ItemDate = CDate(NewRow(3)) 'Date
                                EditCarryOver.ItemAmount = CSng(NewRow(4)) 'Amount
                                EditCarryOver.ItemAmountEnabled = False
                                EditCarryOver.ItemCurr = CStr(NewRow(5)) 'Currency
                                EditCarryOver.ItemInterval = "1_m" 'carry-over intervall
                                EditCarryOver.ShowDialog()
                                NewRow(6) = EditCarryOver.ItemInterval

                                TableCarryOver.Rows.Add(NewRow)
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End If
        ' Runs on every path because the dialog was created unconditionally.
        EditCarryOver.Dispose()
    End Sub

    ''' <summary>
    ''' With WinStore set, the full-version button is hidden and the full-colour chart icons are
    ''' shown whatever FullVersion says. Otherwise FullVersion decides between the hidden button
    ''' with full-colour icons and the visible button with transparent icons.
    ''' </summary>
    Public Sub SetFullVersion_Main()
        If WinStore = False Then
            If MainOptions.FullVersion Then
                btnFullVersion.Visible = False
                btnExpenses.BackgroundImage = My.Resources.pie_chart
                btnDevelopment.BackgroundImage = My.Resources.line_chart
            Else
                btnFullVersion.Visible = True
                btnExpenses.BackgroundImage = My.Resources.pie_chart_transp
                btnDevelopment.BackgroundImage = My.Resources.line_chart_transp
            End If
        Else
            btnFullVersion.Visible = False
            btnExpenses.BackgroundImage = My.Resources.pie_chart
            btnDevelopment.BackgroundImage = My.Resources.line_chart
        End If
    End Sub

End Class
