''' <summary>
''' Shows the stored carry-over income and fixed-expense tables in two grids, one per tab, and lets
''' the user edit, delete or change the repeat interval of the selected entry. Each grid is bound to
''' a freshly built view table from Show_Table_CarryOver whose interval column holds translated
''' text, so the selected source row is found again by matching all seven cells
''' (SelIdx_CarryOverManageTable) before an edit writes to the source table. Column widths live in
''' MainOptions as fractions of the grid width: they are read back from the grids before each
''' relayout and on closing, and turned into pixels by SetColumnWidth_CarryOver. The interval
''' context menu marks the selected row's interval when it opens, and each interval item writes its
''' code into the source row and rebuilds that grid.
''' </summary>
Public Class frmCarryOverManage

    ''' <summary>
    ''' Two tooltips, created anew on each SetLanguageCarryOverManage call: index 0 carries the text
    ''' of both edit buttons, index 1 that of both delete buttons.
    ''' </summary>
    Private ttpButtons() As ToolTip

    Private Sub frmCarryOverManage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetLanguageCarryOverManage()
        ' This layout pass comes before the grids are bound, so its width capture and column
        ' sizing only act on a grid that already has seven columns.
        SetFormSizeCarryOverManage(False)

        ' Both grids are built once here; later actions rebuild only the grid they changed, while
        ' each rebuild refreshes the context menus of both.
        Show_Table_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
        Show_Table_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)

        ' Applied again after binding so the new columns get the stored fractions scaled to the
        ' grid widths set by the layout above.
        SetColumnWidth_CarryOver()

    End Sub

    ''' <summary>
    ''' Resizing first captures the column fractions against the current grid width, then resizes
    ''' the controls and reapplies the fractions, so columns scale with the window: a 200-pixel
    ''' column in an 800-pixel grid is stored as 0.25 and becomes 250 pixels when the grid grows to
    ''' 1000.
    ''' </summary>
    Private Sub frmCarryOverManage_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetFormSizeCarryOverManage(False)
    End Sub

    ''' <summary>
    ''' Stores the column fractions of both grids into MainOptions when SaveColWidth is set;
    ''' otherwise it puts back the defaults, so the next opening starts from them.
    ''' </summary>
    Private Sub frmCarryOverManage_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        If MainOptions.SaveColWidth = True Then

            'Spaltenbreite Einnahmen (CarryOver) sichern
            If dgvIncome.ColumnCount = 7 And dgvIncome.Size.Width > 0 Then
                ' Each fraction is column width divided by grid width, e.g. a 150-pixel category
                ' column in a 600-pixel grid stores 0.25; the zero-width check keeps the division
                ' from giving infinity or NaN.
                MainOptions.ColWidthIncCO_Categ = dgvIncome.Columns(0).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_SubCateg = dgvIncome.Columns(1).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Remarks = dgvIncome.Columns(2).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Date = dgvIncome.Columns(3).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Amount = dgvIncome.Columns(4).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Curr = dgvIncome.Columns(5).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Interv = dgvIncome.Columns(6).Width / dgvIncome.Size.Width
            Else
                ' A grid without exactly seven columns or with no width gives no usable fractions,
                ' so the defaults are stored instead.
                MainOptions.ColWidthIncCO_Categ = DefWidthColCategCO
                MainOptions.ColWidthIncCO_SubCateg = DefWidthColSubCategCO
                MainOptions.ColWidthIncCO_Remarks = DefWidthColRemarksCO
                MainOptions.ColWidthIncCO_Date = DefWidthColDateCO
                MainOptions.ColWidthIncCO_Amount = DefWidthColAmountCO
                MainOptions.ColWidthIncCO_Curr = DefWidthColCurrCO
                MainOptions.ColWidthIncCO_Interv = DefWidthColIntervCO
            End If

            'Spaltenbreite Fixe Ausgaben (CarryOver) sichern
            If dgvExpFix.ColumnCount = 7 And dgvExpFix.Size.Width > 0 Then
                MainOptions.ColWidthExpFixCO_Categ = dgvExpFix.Columns(0).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_SubCateg = dgvExpFix.Columns(1).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Remarks = dgvExpFix.Columns(2).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Date = dgvExpFix.Columns(3).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Amount = dgvExpFix.Columns(4).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Curr = dgvExpFix.Columns(5).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Interv = dgvExpFix.Columns(6).Width / dgvExpFix.Size.Width
            Else
                MainOptions.ColWidthExpFixCO_Categ = DefWidthColCategCO
                MainOptions.ColWidthExpFixCO_SubCateg = DefWidthColSubCategCO
                MainOptions.ColWidthExpFixCO_Remarks = DefWidthColRemarksCO
                MainOptions.ColWidthExpFixCO_Date = DefWidthColDateCO
                MainOptions.ColWidthExpFixCO_Amount = DefWidthColAmountCO
                MainOptions.ColWidthExpFixCO_Curr = DefWidthColCurrCO
                MainOptions.ColWidthExpFixCO_Interv = DefWidthColIntervCO
            End If
        Else
            'Spaltenbreite Einnahmen (CarryOver) zurücksetzen
            MainOptions.ColWidthIncCO_Categ = DefWidthColCategCO
            MainOptions.ColWidthIncCO_SubCateg = DefWidthColSubCategCO
            MainOptions.ColWidthIncCO_Remarks = DefWidthColRemarksCO
            MainOptions.ColWidthIncCO_Date = DefWidthColDateCO
            MainOptions.ColWidthIncCO_Amount = DefWidthColAmountCO
            MainOptions.ColWidthIncCO_Curr = DefWidthColCurrCO
            MainOptions.ColWidthIncCO_Interv = DefWidthColIntervCO

            'Spaltenbreite Fixe Ausgaben (CarryOver) zurücksetzen
            MainOptions.ColWidthExpFixCO_Categ = DefWidthColCategCO
            MainOptions.ColWidthExpFixCO_SubCateg = DefWidthColSubCategCO
            MainOptions.ColWidthExpFixCO_Remarks = DefWidthColRemarksCO
            MainOptions.ColWidthExpFixCO_Date = DefWidthColDateCO
            MainOptions.ColWidthExpFixCO_Amount = DefWidthColAmountCO
            MainOptions.ColWidthExpFixCO_Curr = DefWidthColCurrCO
            MainOptions.ColWidthExpFixCO_Interv = DefWidthColIntervCO
        End If

    End Sub

    'Die Größe des DataDrid-Containers (und damit die Größe der Spalten) anpassen...
    Private Sub tabIncExpFix_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabIncExpFix.SelectedIndexChanged
        ' Switching tabs runs the same capture-and-relayout pass as a resize, recapturing the
        ' fractions from both grids before sizing them again.
        SetFormSizeCarryOverManage(False)
    End Sub

    Private Sub btnEditIncome_Click(sender As Object, e As EventArgs) Handles btnEditIncome.Click
        ' Button and double-click share Change_Item_CarryOver, which edits the lowest-index
        ' selected row of this grid.
        Change_Item_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
    End Sub

    Private Sub dgvIncome_DoubleClick(sender As Object, e As EventArgs) Handles dgvIncome.DoubleClick
        Change_Item_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
    End Sub

    Private Sub btnDelIncome_Click(sender As Object, e As EventArgs) Handles btnDelIncome.Click
        ' Deletes the selected rows after a confirmation; the table and its view are passed so the
        ' view can be rebuilt afterwards.
        Remove_Items_From_Table_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
    End Sub

    Private Sub btnEditExpFix_Click(sender As Object, e As EventArgs) Handles btnEditExpFix.Click
        ' Same edit path as for income, acting on the fixed-expense table and grid.
        Change_Item_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
    End Sub

    Private Sub dgvExpFix_DoubleClick(sender As Object, e As EventArgs) Handles dgvExpFix.DoubleClick
        Change_Item_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
    End Sub

    Private Sub btnDelExpFix_Click(sender As Object, e As EventArgs) Handles btnDelExpFix.Click
        Remove_Items_From_Table_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
    End Sub

    ''' <summary>
    ''' Mono's grid does not open a column header cell's ContextMenuStrip on a right-click, so the
    ''' header's menu is opened here, as .NET does. It is cmnContextHeader, which Show_Table_CarryOver
    ''' gives every header cell: Mono rebuilds the columns of the grid on the other tab when that tab
    ''' is first shown, and the rebuilt header cells have no menu.
    ''' </summary>
    Private Sub GridView_MouseUp(sender As Object, e As MouseEventArgs) Handles dgvIncome.MouseUp, dgvExpFix.MouseUp
        ' sender is typed Object, so HitTest is resolved by late binding on whichever grid raised
        ' the event.
        Dim Hit As DataGridView.HitTestInfo = sender.HitTest(e.X, e.Y)
        ' Only right-clicks on a column header open the header menu; right-clicks on cells are
        ' left to the grid's own context menu.
        If e.Button = MouseButtons.Right And Hit.Type = DataGridViewHitTestType.ColumnHeader Then
            ' The menu is shown relative to the grid, at the mouse position in grid coordinates.
            cmnContextHeader.Show(sender, e.Location)
        End If
    End Sub


    ''' <summary>
    ''' Resets the fractions only for the grid on the visible tab, then reapplies widths to both
    ''' grids; the other grid keeps its stored fractions, so its columns do not change.
    ''' </summary>
    Private Sub cmnResetColWidth_Click(sender As Object, e As EventArgs) Handles cmnResetColWidth.Click

        ' The tab is told apart by control name here, whereas the interval handlers test
        ' SelectedIndex = 0.
        If tabIncExpFix.SelectedTab.Name = "tabIncome" Then

            MainOptions.ColWidthIncCO_Categ = DefWidthColCategCO
            MainOptions.ColWidthIncCO_SubCateg = DefWidthColSubCategCO
            MainOptions.ColWidthIncCO_Remarks = DefWidthColRemarksCO
            MainOptions.ColWidthIncCO_Date = DefWidthColDateCO
            MainOptions.ColWidthIncCO_Amount = DefWidthColAmountCO
            MainOptions.ColWidthIncCO_Curr = DefWidthColCurrCO
            MainOptions.ColWidthIncCO_Interv = DefWidthColIntervCO

        Else

            MainOptions.ColWidthExpFixCO_Categ = DefWidthColCategCO
            MainOptions.ColWidthExpFixCO_SubCateg = DefWidthColSubCategCO
            MainOptions.ColWidthExpFixCO_Remarks = DefWidthColRemarksCO
            MainOptions.ColWidthExpFixCO_Date = DefWidthColDateCO
            MainOptions.ColWidthExpFixCO_Amount = DefWidthColAmountCO
            MainOptions.ColWidthExpFixCO_Curr = DefWidthColCurrCO
            MainOptions.ColWidthExpFixCO_Interv = DefWidthColIntervCO

        End If

        ' Applying right after the reset makes the change visible at once; the default values are
        ' used as fractions and scaled by the current grid width.
        SetColumnWidth_CarryOver()

    End Sub

    Private Sub cmnContextIncExpFix_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnContextIncExpFix.Opening
        ' On a right-click on a column header, Mono opens the grid's own menu as well, before the
        ' header's menu (GridView_MouseUp); .NET opens only the header's menu.
        Dim Grid As DataGridView = If(tabIncExpFix.SelectedIndex = 0, dgvIncome, dgvExpFix)
        ' Both grids share this menu, so the grid on the visible tab is taken as the one it opens
        ' for; Cursor.Position is in screen coordinates and is mapped into that grid's client area
        ' before hit-testing.
        Dim Pos As Point = Grid.PointToClient(Cursor.Position)
        If Grid.HitTest(Pos.X, Pos.Y).Type = DataGridViewHitTestType.ColumnHeader Then
            ' Cancelling stops the grid menu from showing, leaving only the header menu from
            ' GridView_MouseUp.
            e.Cancel = True
            Exit Sub
        End If

        ' -1 means no matching source row; in that case every item stays unchecked.
        Dim intSelectedCarryOverIdx As Integer = -1

        ' All check marks are cleared first so a mark from a previous opening does not remain.
        cmnWeekly.Checked = False
        cmnBiWeekly.Checked = False
        cmnMonthly.Checked = False
        cmnQuarterly.Checked = False
        cmnSemiAnnual.Checked = False
        cmnAnnual.Checked = False
        cmnUserDefined.Checked = False
        cmnRemove.Checked = False

        If tabIncExpFix.SelectedIndex = 0 Then

            ' The source row is looked up by content, because the grid shows the translated
            ' interval and its rows are separate objects from the source rows.
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvIncome, TableCarryOverIncome)

            ' Column 6 is read only for an index inside the table.
            If intSelectedCarryOverIdx > -1 And intSelectedCarryOverIdx <= TableCarryOverIncome.Rows.Count - 1 Then

                ' Each item caption is compared with the row's translated interval, so the
                ' captions set in SetLanguageCarryOverManage and the texts of
                ' TranslateIntervalCarryOver must be the same strings; the first equal caption is
                ' checked and selected, and Remove is never checked.
                If cmnWeekly.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnWeekly.Checked = True
                    cmnWeekly.Select()
                ElseIf cmnBiWeekly.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnBiWeekly.Checked = True
                    cmnBiWeekly.Select()
                ElseIf cmnMonthly.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnMonthly.Checked = True
                    cmnMonthly.Select()
                ElseIf cmnQuarterly.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnQuarterly.Checked = True
                    cmnQuarterly.Select()
                ElseIf cmnSemiAnnual.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnSemiAnnual.Checked = True
                    cmnSemiAnnual.Select()
                ElseIf cmnAnnual.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnAnnual.Checked = True
                    cmnAnnual.Select()
                Else
                    ' An interval that equals none of the six fixed captions is shown as user
                    ' defined.
                    cmnUserDefined.Checked = True
                    cmnUserDefined.Select()
                End If
            End If

        Else

            ' Same lookup and marking for the fixed-expense tab.
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvExpFix, TableCarryOverExpFix)

            If intSelectedCarryOverIdx > -1 And intSelectedCarryOverIdx <= TableCarryOverExpFix.Rows.Count - 1 Then

                If cmnWeekly.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnWeekly.Checked = True
                    cmnWeekly.Select()
                ElseIf cmnBiWeekly.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnBiWeekly.Checked = True
                    cmnBiWeekly.Select()
                ElseIf cmnMonthly.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnMonthly.Checked = True
                    cmnMonthly.Select()
                ElseIf cmnQuarterly.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnQuarterly.Checked = True
                    cmnQuarterly.Select()
                ElseIf cmnSemiAnnual.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnSemiAnnual.Checked = True
                    cmnSemiAnnual.Select()
                ElseIf cmnAnnual.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(intSelectedCarryOverIdx)(6)) Then
                    cmnAnnual.Checked = True
                    cmnAnnual.Select()
                Else
                    cmnUserDefined.Checked = True
                    cmnUserDefined.Select()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes the code "1_w" into column 6 of the selected source row of the visible tab's table,
    ''' then rebuilds that grid so the translated interval shows. If no row matches, the index stays
    ''' -1, Change_CarryOverManageInterval writes nothing, and the grid is still rebuilt.
    ''' </summary>
    Private Sub cmnWeekly_Click(sender As Object, e As EventArgs) Handles cmnWeekly.Click

        Dim intSelectedCarryOverIdx As Integer = -1

        If tabIncExpFix.SelectedIndex = 0 Then
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvIncome, TableCarryOverIncome)
            Change_CarryOverManageInterval(TableCarryOverIncome, intSelectedCarryOverIdx, "1_w")
            ' Rebuilding rebinds the grid to a new view table, and the previous selection is not
            ' restored here, unlike in Change_Item_CarryOver.
            Show_Table_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
        Else
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvExpFix, TableCarryOverExpFix)
            Change_CarryOverManageInterval(TableCarryOverExpFix, intSelectedCarryOverIdx, "1_w")
            Show_Table_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
        End If

    End Sub

    ''' <summary>
    ''' Same steps as cmnWeekly_Click, writing the code "2_w".
    ''' </summary>
    Private Sub cmnBiWeekly_Click(sender As Object, e As EventArgs) Handles cmnBiWeekly.Click

        Dim intSelectedCarryOverIdx As Integer = -1

        If tabIncExpFix.SelectedIndex = 0 Then
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvIncome, TableCarryOverIncome)
            Change_CarryOverManageInterval(TableCarryOverIncome, intSelectedCarryOverIdx, "2_w")
            Show_Table_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
        Else
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvExpFix, TableCarryOverExpFix)
            Change_CarryOverManageInterval(TableCarryOverExpFix, intSelectedCarryOverIdx, "2_w")
            Show_Table_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
        End If

    End Sub

    ''' <summary>
    ''' Same steps as cmnWeekly_Click, writing the code "1_m".
    ''' </summary>
    Private Sub cmnMonthly_Click(sender As Object, e As EventArgs) Handles cmnMonthly.Click

        Dim intSelectedCarryOverIdx As Integer = -1

        If tabIncExpFix.SelectedIndex = 0 Then
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvIncome, TableCarryOverIncome)
            Change_CarryOverManageInterval(TableCarryOverIncome, intSelectedCarryOverIdx, "1_m")
            Show_Table_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
        Else
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvExpFix, TableCarryOverExpFix)
            Change_CarryOverManageInterval(TableCarryOverExpFix, intSelectedCarryOverIdx, "1_m")
            Show_Table_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
        End If

    End Sub

    ''' <summary>
    ''' Same steps as cmnWeekly_Click, writing the code "3_m".
    ''' </summary>
    Private Sub cmnQuarterly_Click(sender As Object, e As EventArgs) Handles cmnQuarterly.Click

        Dim intSelectedCarryOverIdx As Integer = -1

        If tabIncExpFix.SelectedIndex = 0 Then
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvIncome, TableCarryOverIncome)
            Change_CarryOverManageInterval(TableCarryOverIncome, intSelectedCarryOverIdx, "3_m")
            Show_Table_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
        Else
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvExpFix, TableCarryOverExpFix)
            Change_CarryOverManageInterval(TableCarryOverExpFix, intSelectedCarryOverIdx, "3_m")
            Show_Table_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
        End If

    End Sub

    ''' <summary>
    ''' Same steps as cmnWeekly_Click, writing the code "6_m".
    ''' </summary>
    Private Sub cmnSemiAnnual_Click(sender As Object, e As EventArgs) Handles cmnSemiAnnual.Click

        Dim intSelectedCarryOverIdx As Integer = -1

        If tabIncExpFix.SelectedIndex = 0 Then
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvIncome, TableCarryOverIncome)
            Change_CarryOverManageInterval(TableCarryOverIncome, intSelectedCarryOverIdx, "6_m")
            Show_Table_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
        Else
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvExpFix, TableCarryOverExpFix)
            Change_CarryOverManageInterval(TableCarryOverExpFix, intSelectedCarryOverIdx, "6_m")
            Show_Table_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
        End If

    End Sub

    ''' <summary>
    ''' Same steps as cmnWeekly_Click, writing the code "1_y".
    ''' </summary>
    Private Sub cmnAnnual_Click(sender As Object, e As EventArgs) Handles cmnAnnual.Click

        Dim intSelectedCarryOverIdx As Integer = -1

        If tabIncExpFix.SelectedIndex = 0 Then
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvIncome, TableCarryOverIncome)
            Change_CarryOverManageInterval(TableCarryOverIncome, intSelectedCarryOverIdx, "1_y")
            Show_Table_CarryOver(TableCarryOverIncome, TableCarryOverIncomeView, dgvIncome)
        Else
            intSelectedCarryOverIdx = SelIdx_CarryOverManageTable(dgvExpFix, TableCarryOverExpFix)
            Change_CarryOverManageInterval(TableCarryOverExpFix, intSelectedCarryOverIdx, "1_y")
            Show_Table_CarryOver(TableCarryOverExpFix, TableCarryOverExpFixView, dgvExpFix)
        End If

    End Sub

    ''' <summary>
    ''' User defined opens the edit dialog of the visible tab, which writes back amount and
    ''' interval; sender and e are passed through and not used there.
    ''' </summary>
    Private Sub cmnUserDefined_Click(sender As Object, e As EventArgs) Handles cmnUserDefined.Click

        If tabIncExpFix.SelectedIndex = 0 Then
            btnEditIncome_Click(sender, e)
        Else
            btnEditExpFix_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Remove reuses the delete button handler of the visible tab, including its confirmation
    ''' prompt.
    ''' </summary>
    Private Sub cmnRemove_Click(sender As Object, e As EventArgs) Handles cmnRemove.Click

        If tabIncExpFix.SelectedIndex = 0 Then
            btnDelIncome_Click(sender, e)
        Else
            btnDelExpFix_Click(sender, e)
        End If

    End Sub


    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Closing raises FormClosed, where the column widths are stored or reset.
        Me.Close()
    End Sub


    ''' <summary>
    ''' Sets tooltips, form caption, tab captions and menu captions for MainOptions.Language; any
    ''' value other than "Deutsch" gets the English texts.
    ''' </summary>
    Private Sub SetLanguageCarryOverManage()

        ' ReDim gives two slots, indexes 0 and 1, and drops the earlier array; new ToolTip objects
        ' fill it on every call.
        ReDim ttpButtons(1)

        Dim intCnt As Integer

        For intCnt = 0 To UBound(ttpButtons)
            ttpButtons(intCnt) = New ToolTip
        Next

        ' Menu items are captioned by position, so the designer order must put cmnWeekly at
        ' Items(0) through cmnRemove at Items(7); otherwise the captions compared in
        ' cmnContextIncExpFix_Opening would belong to the wrong items.
        Select Case MainOptions.Language
            Case "Deutsch"
                'Toolstrip Buttons
                ttpButtons(0).SetToolTip(btnEditIncome, "Eintrag bearbeiten...")
                ttpButtons(0).SetToolTip(btnEditExpFix, "Eintrag bearbeiten...")
                ttpButtons(1).SetToolTip(btnDelIncome, "Eintrag löschen...")
                ttpButtons(1).SetToolTip(btnDelExpFix, "Eintrag löschen...")

                'Form and Controls
                Me.Text = "Wiederkehrende Einnahmen und Ausgaben verwalten..."
                tabIncome.Text = "Einkommen"
                tabExpFix.Text = "Fixe Ausgaben"

                'Contextmenus
                'Header
                Me.cmnContextHeader.Items(0).Text = "Spaltenbreite zurücksetzen..."

                'Carry Over Einnahmen und Fixe Ausgaben
                Me.cmnContextIncExpFix.Items(0).Text = "Wӧchentlich"
                Me.cmnContextIncExpFix.Items(1).Text = "Zwei-wӧchentlich"
                Me.cmnContextIncExpFix.Items(2).Text = "Monatlich"
                Me.cmnContextIncExpFix.Items(3).Text = "Vierteljӓhrlich"
                Me.cmnContextIncExpFix.Items(4).Text = "Halbjӓhrlich"
                Me.cmnContextIncExpFix.Items(5).Text = "Jӓhrlich"
                Me.cmnContextIncExpFix.Items(6).Text = "Benutzerdefinert"
                Me.cmnContextIncExpFix.Items(7).Text = "Entfernen..."
            Case "English"
                'Toolstrip Buttons
                ttpButtons(0).SetToolTip(btnEditIncome, "Edit item...")
                ttpButtons(0).SetToolTip(btnEditExpFix, "Edit item...")
                ttpButtons(1).SetToolTip(btnDelIncome, "Delete item...")
                ttpButtons(1).SetToolTip(btnDelExpFix, "Delete item...")

                'Form and Controls
                Me.Text = "Manage carry over income and expenses..."
                tabIncome.Text = "Income"
                tabExpFix.Text = "Fixed Expenses"

                'Contextmenus
                'Header
                Me.cmnContextHeader.Items(0).Text = "Reset column width..."

                'Carry Over Income and Expenses
                Me.cmnContextIncExpFix.Items(0).Text = "Weekly"
                Me.cmnContextIncExpFix.Items(1).Text = "Bi-weekly"
                Me.cmnContextIncExpFix.Items(2).Text = "Monthly"
                Me.cmnContextIncExpFix.Items(3).Text = "Quarterly"
                Me.cmnContextIncExpFix.Items(4).Text = "Semi-annually"
                Me.cmnContextIncExpFix.Items(5).Text = "Annually"
                Me.cmnContextIncExpFix.Items(6).Text = "User defined"
                Me.cmnContextIncExpFix.Items(7).Text = "Remove..."
            Case Else
                'Toolstrip Buttons
                ttpButtons(0).SetToolTip(btnEditIncome, "Edit item...")
                ttpButtons(0).SetToolTip(btnEditExpFix, "Edit item...")
                ttpButtons(1).SetToolTip(btnDelIncome, "Delete item...")
                ttpButtons(1).SetToolTip(btnDelExpFix, "Delete item...")

                'Form and Controls
                Me.Text = "Manage carry over income and expenses..."
                tabIncome.Text = "Income"
                tabExpFix.Text = "Fixed Expenses"

                'Contextmenus
                'Header
                Me.cmnContextHeader.Items(0).Text = "Reset column width..."

                'Carry Over Income and Expenses
                Me.cmnContextIncExpFix.Items(0).Text = "Weekly"
                Me.cmnContextIncExpFix.Items(1).Text = "Bi-weekly"
                Me.cmnContextIncExpFix.Items(2).Text = "Monthly"
                Me.cmnContextIncExpFix.Items(3).Text = "Quarterly"
                Me.cmnContextIncExpFix.Items(4).Text = "Semi-annually"
                Me.cmnContextIncExpFix.Items(5).Text = "Annually"
                Me.cmnContextIncExpFix.Items(6).Text = "User defined"
                Me.cmnContextIncExpFix.Items(7).Text = "Remove..."
        End Select
    End Sub

    ''' <summary>
    ''' Lays out the tab control, OK button, both grids and their buttons from the form's client
    ''' size, then reapplies the column fractions. With DefColumnWidth False, the current column
    ''' widths are first captured as fractions of the grid widths before those widths change; with
    ''' True, the stored fractions are kept as they are.
    ''' </summary>
    Private Sub SetFormSizeCarryOverManage(Optional DefColumnWidth As Boolean = False)

        ' All offsets are pixels; the products give 12 for the form margins and 6 for the margins
        ' inside the tab pages.
        Dim intLeftOffset As Single = 6 * 2
        Dim intRightOffset As Single = 6 * 2
        Dim intTopOffset As Single = 6 * 2
        Dim intDgvLeftMargin As Single = 3 * 2
        Dim intDgvRightMargin As Single = 3 * 2
        Dim intDgvVMargin As Single = 3 * 2

        If Not DefColumnWidth Then
            'Spaltenbreite speichern Einnahmen (CarryOver)
            If dgvIncome.ColumnCount = 7 And dgvIncome.Size.Width > 0 Then
                ' Captured before the grid is resized, so the fraction reflects the width the user
                ' saw; the zero-width check avoids dividing by zero.
                MainOptions.ColWidthIncCO_Categ = dgvIncome.Columns(0).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_SubCateg = dgvIncome.Columns(1).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Remarks = dgvIncome.Columns(2).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Date = dgvIncome.Columns(3).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Amount = dgvIncome.Columns(4).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Curr = dgvIncome.Columns(5).Width / dgvIncome.Size.Width
                MainOptions.ColWidthIncCO_Interv = dgvIncome.Columns(6).Width / dgvIncome.Size.Width
            End If

            'Spaltenbreite speichern Fixe Ausgaben (CarryOver)
            If dgvExpFix.ColumnCount = 7 And dgvIncome.Size.Width > 0 Then
                MainOptions.ColWidthExpFixCO_Categ = dgvExpFix.Columns(0).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_SubCateg = dgvExpFix.Columns(1).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Remarks = dgvExpFix.Columns(2).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Date = dgvExpFix.Columns(3).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Amount = dgvExpFix.Columns(4).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Curr = dgvExpFix.Columns(5).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFixCO_Interv = dgvExpFix.Columns(6).Width / dgvExpFix.Size.Width
            End If
        End If

        'tabIncExpFix
        tabIncExpFix.Left = intLeftOffset
        ' Tab height leaves room below for an offset, the OK button and another offset; e.g.
        ' client height 500, tab top 12 and button height 23 give 500 - 12 - 12 - 23 - 12 = 441.
        tabIncExpFix.Width = Me.ClientSize.Width - intLeftOffset - intRightOffset
        tabIncExpFix.Height = Me.ClientSize.Height - tabIncExpFix.Top - intTopOffset - btnOK.Height - intTopOffset

        'btnOK
        btnOK.Left = tabIncExpFix.Right - btnOK.Width
        ' OK sits one offset under the tab control and is right-aligned with it by the line above.
        btnOK.Top = tabIncExpFix.Bottom + intTopOffset

        'TabIncome
        'dgvIncome
        dgvIncome.Left = intDgvLeftMargin
        ' Grid sizes come from the tab page's client area, so they depend on the tab control sized
        ' above; both pages are laid out, whichever one is visible.
        dgvIncome.Width = tabIncome.ClientSize.Width - intDgvLeftMargin - intDgvRightMargin
        ' Height leaves a margin, the button row and another margin at the bottom of the page.
        dgvIncome.Height = tabIncome.ClientSize.Height - intDgvVMargin - btnEditIncome.Height - intDgvVMargin

        'btn
        btnEditIncome.Top = dgvIncome.Bottom + intDgvVMargin
        ' The delete button shares the edit button's row; horizontal button positions stay as
        ' designed.
        btnDelIncome.Top = btnEditIncome.Top

        'TabExpFix
        'dgvExpFix
        dgvExpFix.Left = intDgvLeftMargin
        ' Same layout for the fixed-expense page.
        dgvExpFix.Width = tabExpFix.ClientSize.Width - intDgvLeftMargin - intDgvRightMargin
        dgvExpFix.Height = tabExpFix.ClientSize.Height - intDgvVMargin - btnEditExpFix.Height - intDgvVMargin

        'btn
        btnEditExpFix.Top = dgvExpFix.Bottom + intDgvVMargin
        btnDelExpFix.Top = btnEditExpFix.Top

        'Set column width
        SetColumnWidth_CarryOver()

    End Sub

    Private Sub SetColumnWidth_CarryOver()

        Dim objFont As Font = dgvIncome.Font
        ' The Graphics object is needed only for measuring and is disposed as soon as both widths
        ' are known.
        Dim objGraphics As Graphics = dgvIncome.CreateGraphics()
        Dim dblMinWidthDate As Single = objGraphics.MeasureString("WWW", objFont).Width
        Dim dblMinWidthAmount As Single = objGraphics.MeasureString("WWW.WW", objFont).Width
        objGraphics.Dispose()

        'Spaltenbreite setzen
        If dgvIncome.ColumnCount = 7 Then
            ' The Double result is converted to the Integer Width on assignment; Math.Max keeps a
            ' zero or tiny fraction from collapsing the column.
            dgvIncome.Columns(0).Width = Math.Max(5, MainOptions.ColWidthIncCO_Categ * dgvIncome.Width)
            dgvIncome.Columns(1).Width = Math.Max(5, MainOptions.ColWidthIncCO_SubCateg * dgvIncome.Width)
            dgvIncome.Columns(2).Width = Math.Max(5, MainOptions.ColWidthIncCO_Remarks * dgvIncome.Width)
            dgvIncome.Columns(3).Width = Math.Max(5, MainOptions.ColWidthIncCO_Date * dgvIncome.Width)
            ' Below the measured minimum, the column takes that minimum instead of the
            ' fraction-based width.
            If MainOptions.ColWidthIncCO_Amount * dgvIncome.Width < dblMinWidthAmount Then
                dgvIncome.Columns(4).Width = dblMinWidthAmount
            Else
                dgvIncome.Columns(4).Width = Math.Max(5, MainOptions.ColWidthIncCO_Amount * dgvIncome.Width)
            End If
            If MainOptions.ColWidthIncCO_Curr * dgvIncome.Width < dblMinWidthDate Then
                dgvIncome.Columns(5).Width = dblMinWidthDate
            Else
                dgvIncome.Columns(5).Width = Math.Max(5, MainOptions.ColWidthIncCO_Curr * dgvIncome.Width)
            End If
            dgvIncome.Columns(6).Width = Math.Max(5, MainOptions.ColWidthIncCO_Interv * dgvIncome.Width)
        End If

        ' Same rules for the fixed-expense grid, using the minimums measured with the income
        ' grid's font.
        If dgvExpFix.ColumnCount = 7 Then
            dgvExpFix.Columns(0).Width = Math.Max(5, MainOptions.ColWidthExpFixCO_Categ * dgvExpFix.Width)
            dgvExpFix.Columns(1).Width = Math.Max(5, MainOptions.ColWidthExpFixCO_SubCateg * dgvExpFix.Width)
            dgvExpFix.Columns(2).Width = Math.Max(5, MainOptions.ColWidthExpFixCO_Remarks * dgvExpFix.Width)
            dgvExpFix.Columns(3).Width = Math.Max(5, MainOptions.ColWidthExpFixCO_Date * dgvExpFix.Width)
            If MainOptions.ColWidthExpFixCO_Amount * dgvExpFix.Width < dblMinWidthAmount Then
                dgvExpFix.Columns(4).Width = dblMinWidthAmount
            Else
                dgvExpFix.Columns(4).Width = Math.Max(5, MainOptions.ColWidthExpFixCO_Amount * dgvExpFix.Width)
            End If
            If MainOptions.ColWidthExpFixCO_Curr * dgvExpFix.Width < dblMinWidthDate Then
                dgvExpFix.Columns(5).Width = dblMinWidthDate
            Else
                dgvExpFix.Columns(5).Width = Math.Max(5, MainOptions.ColWidthExpFixCO_Curr * dgvExpFix.Width)
            End If
            dgvExpFix.Columns(6).Width = Math.Max(5, MainOptions.ColWidthExpFixCO_Interv * dgvExpFix.Width)
        End If

    End Sub

    ''' <summary>
    ''' Builds a new seven-column view table from the source rows, copying columns 0 to 5 as they
    ''' are and column 6 through TranslateIntervalCarryOver, then binds it to the grid and sets
    ''' formats, header menus, remarks visibility and context menus. TableView is ByRef, so the
    ''' caller's variable refers to the new table afterwards. Header texts follow
    ''' MainOptions.Language, with English for any value other than "Deutsch".
    ''' </summary>
    Private Sub Show_Table_CarryOver(Table As DataTable, ByRef TableView As DataTable, ByRef GridView As DataGridView)

        Dim intCnt As Integer = 0
        Dim tblRow As DataRow = Nothing

        Select Case MainOptions.Language
            Case "Deutsch"
                TableView = New DataTable
                TableView.Columns.Add("Kategorie")
                TableView.Columns.Add("Unterkategorie")
                TableView.Columns.Add("Bemerkungen")
                TableView.Columns.Add("Startdatum")
                TableView.Columns.Add("Betrag")
                TableView.Columns.Add("Wӓhrung")
                TableView.Columns.Add("Intervall")
            Case "English"
                TableView = New DataTable
                TableView.Columns.Add("Category")
                TableView.Columns.Add("Sub category")
                TableView.Columns.Add("Remarks")
                TableView.Columns.Add("Start date")
                TableView.Columns.Add("Amount")
                TableView.Columns.Add("Currency")
                TableView.Columns.Add("Interval")
            Case Else
                TableView = New DataTable
                TableView.Columns.Add("Category")
                TableView.Columns.Add("Sub category")
                TableView.Columns.Add("Remarks")
                TableView.Columns.Add("Start date")
                TableView.Columns.Add("Amount")
                TableView.Columns.Add("Currency")
                TableView.Columns.Add("Interval")
        End Select

        'Datentypen festlegen
        TableView.Columns(3).DataType = GetType(DateTime)
        ' Columns added by name alone are String; typing date and amount lets the grid format and
        ' sort them as values.
        TableView.Columns(4).DataType = GetType(Double)

        'Daten in Zieltabelle eintragen
        If Not IsNothing(Table) Then
            ' A null or empty source still leaves an empty, bound view with headers.
            If Table.Rows.Count > 0 Then
                ' A row that fails to copy, for example a value that does not convert to DateTime
                ' or Double, shows a message and ends the copy; rows added before it stay in the
                ' view.
                Try
                    For intCnt = 0 To Table.Rows.Count - 1
                        tblRow = TableView.NewRow
                        tblRow(0) = Table.Rows(intCnt)(0)
                        tblRow(1) = Table.Rows(intCnt)(1)
                        tblRow(2) = Table.Rows(intCnt)(2)
                        tblRow(3) = Table.Rows(intCnt)(3)
                        tblRow(4) = Table.Rows(intCnt)(4)
                        tblRow(5) = Table.Rows(intCnt)(5)
                        ' Column 6 holds a stored interval code; the view shows its translated
                        ' text, which is why lookups compare through TranslateIntervalCarryOver.
                        tblRow(6) = TranslateIntervalCarryOver(Table.Rows(intCnt)(6))
                        TableView.Rows.Add(tblRow)
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message, , MsgTitle)
                End Try
            End If
        End If

        'Daten an Grid übergeben
        GridView.DataSource = TableView
        ' Columns are addressed by index, so the bound grid must have the view's seven columns in
        ' order; the amount shows two decimals and, with the currency, is right-aligned.
        GridView.Columns(4).DefaultCellStyle.Format = "0.00"
        GridView.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridView.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        'Einträge im Header
        GridView.Columns(0).HeaderCell.ContextMenuStrip = cmnContextHeader
        ' Every header cell gets the header menu; its reset item chooses which grid's fractions to
        ' reset from the visible tab.
        GridView.Columns(1).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(2).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(3).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(4).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(5).HeaderCell.ContextMenuStrip = cmnContextHeader
        GridView.Columns(6).HeaderCell.ContextMenuStrip = cmnContextHeader

        'Spalte Bemerkungen einblenden oder ausblenden
        If MainOptions.Remarks Then
            ' Hidden remarks stay in the view and still take part in the row lookups; only the
            ' column's visibility changes.
            GridView.Columns(2).Visible = True
        Else
            GridView.Columns(2).Visible = False
        End If

        'ContextMenüs einblenden oder ausblenden
        Show_ContextCarryOverManage()

    End Sub

    ''' <summary>
    ''' After one Yes/No prompt, removes from the source table, for each selected grid row, the
    ''' first source row equal to it on all seven cells, then rebuilds the view. The grid stays
    ''' bound to the old view during the loop, so removing source rows does not shift grid indexes.
    ''' Two identical source rows with one of them selected lose only the first.
    ''' </summary>
    Private Sub Remove_Items_From_Table_CarryOver(ByRef Table As DataTable, ByRef TableView As DataTable, GridView As DataGridView)

        Dim intCntR As Integer
        Dim intCntT As Integer
        Dim MsgAns As MsgBoxResult = MsgBoxResult.No

        'Checken, ob die Liste Einträge hat
        If GridView.RowCount > 0 And Not IsNothing(Table) Then
            If GridView.SelectedRows.Count > 0 Then
                ' German texts, also used for unknown languages, tell one selected row from
                ' several; "English" and "Espanol" each have one text for both cases.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        If GridView.SelectedRows.Count = 1 Then
                            'Unsicherheitsabfrage
                            MsgAns = MsgBox("Mӧchten Sie den selektierten Eintrag wirklich lӧschen?", vbYesNo, MsgTitle)
                        Else
                            'Unsicherheitsabfrage
                            MsgAns = MsgBox("Mӧchten Sie die selektierten Eintrӓge wirklich lӧschen?", vbYesNo, MsgTitle)
                        End If
                    Case "English"
                        'Unsicherheitsabfrage
                        MsgAns = MsgBox("Do you really want to delete the selected item(s)?", vbYesNo, MsgTitle)
                    Case "Espanol"
                        'Unsicherheitsabfrage
                        MsgAns = MsgBox("Realmente desea borrar el(los) elemento(s) seleccionado(s)?", vbYesNo, MsgTitle)
                    Case Else
                        If GridView.SelectedRows.Count = 1 Then
                            'Unsicherheitsabfrage
                            MsgAns = MsgBox("Mӧchten Sie den selektierten Eintrag wirklich lӧschen?", vbYesNo, MsgTitle)
                        Else
                            'Unsicherheitsabfrage
                            MsgAns = MsgBox("Mӧchten Sie die selektierten Eintrӓge wirklich lӧschen?", vbYesNo, MsgTitle)
                        End If
                End Select
                ' Only Yes deletes; No leaves both tables unchanged.
                If MsgAns = MsgBoxResult.Yes Then
                    For intCntR = 0 To GridView.RowCount - 1
                        If GridView.Rows(intCntR).Selected Then
                            For intCntT = 0 To Table.Rows.Count - 1
                                ' VB = on Object values compares the cells by value with
                                ' late-bound conversion; the interval is compared in its
                                ' translated form as the grid shows it.
                                If Table.Rows(intCntT)(0) = GridView.Rows(intCntR).Cells(0).Value And
                                   Table.Rows(intCntT)(1) = GridView.Rows(intCntR).Cells(1).Value And
                                   Table.Rows(intCntT)(2) = GridView.Rows(intCntR).Cells(2).Value And
                                   Table.Rows(intCntT)(3) = GridView.Rows(intCntR).Cells(3).Value And
                                   Table.Rows(intCntT)(4) = GridView.Rows(intCntR).Cells(4).Value And
                                   Table.Rows(intCntT)(5) = GridView.Rows(intCntR).Cells(5).Value And
                                   TranslateIntervalCarryOver(Table.Rows(intCntT)(6)) = GridView.Rows(intCntR).Cells(6).Value Then
                                    ' Exit For is required after RemoveAt: the loop bound was
                                    ' fixed at the old row count, so continuing would run past the
                                    ' shortened table.
                                    Table.Rows.RemoveAt(intCntT)
                                    Exit For
                                End If
                            Next
                        Else
                            'do nothing
                        End If
                    Next

                    'Tabelle neu einlesen (Die vorherige SelIdx übergeben)
                    Show_Table_CarryOver(Table, TableView, GridView)
                Else
                    'keine Ansprechsverhinderung, da Cancel gewählt wurde bei der Nachfrage
                End If
            Else
                'keine Selektion --> keine Ansprache
            End If
        Else
            'Liste leer --> keine Ansprache
        End If

    End Sub

    ''' <summary>
    ''' Opens the edit dialog for the selected entry, writes back the amount and interval, then
    ''' rebuilds the view and selects the edited entry again.
    ''' </summary>
    Private Sub Change_Item_CarryOver(ByRef Table As DataTable, ByRef TableView As DataTable, GridView As DataGridView)

        ' The dialog is created up front and disposed at the end on every path, even when nothing
        ' is edited.
        Dim objfrmCarryOverEdit As New frmCarryOverEdit
        Dim intCntR As Integer
        Dim intDataCur As Integer = 0

        'Checken, ob die Liste Einträge hat
        If GridView.RowCount > 0 And Not IsNothing(Table) Then
            If GridView.SelectedRows.Count > 0 Then
                ' The rebuilt view has the rows in source order, so the source index is selected
                ' again afterwards.
                intDataCur = SelIdx_CarryOverManageTable(GridView, Table)

                ' -1 means the selected grid row matched no source row, and no dialog opens.
                If intDataCur > -1 Then
                    'Edit-Formular aufrufen
                    If CStr(Table.Rows(intDataCur)(0)) <> "" Then
                        ' The item name is the category, the category and sub category joined by "
                        ' - ", or the sub category alone; with both empty ItemName is left unset.
                        objfrmCarryOverEdit.ItemName = CStr(Table.Rows(intDataCur)(0))
                        If CStr(Table.Rows(intDataCur)(1)) <> "" Then
                            objfrmCarryOverEdit.ItemName = objfrmCarryOverEdit.ItemName & " - " & CStr(Table.Rows(intDataCur)(1))
                        End If
                    Else
                        If CStr(Table.Rows(intDataCur)(1)) <> "" Then
                            objfrmCarryOverEdit.ItemName = CStr(Table.Rows(intDataCur)(1))
                        End If
                    End If
                    ' The casts expect a date in column 3 and a number in column 4; the interval
                    ' goes to the dialog as its stored code, not the translated text.
                    objfrmCarryOverEdit.ItemDate = CDate(Table.Rows(intDataCur)(3))
                    objfrmCarryOverEdit.ItemAmount = CDbl(Table.Rows(intDataCur)(4))
                    objfrmCarryOverEdit.ItemAmountEnabled = True
                    objfrmCarryOverEdit.ItemCurr = CStr(Table.Rows(intDataCur)(5))
                    objfrmCarryOverEdit.ItemInterval = CStr(Table.Rows(intDataCur)(6))

                    ' ShowDialog blocks until the dialog closes; whatever ItemAmount and
                    ' ItemInterval then hold is written to the row.
                    objfrmCarryOverEdit.ShowDialog()

                    ' A changed amount moves the start date to today: 50 edited to 55 sets today's
                    ' date, while an unchanged amount keeps the date even if the interval changed.
                    If objfrmCarryOverEdit.ItemAmount <> Table.Rows(intDataCur)(4) Then Table.Rows(intDataCur)(3) = Date.Today
                    Table.Rows(intDataCur)(4) = objfrmCarryOverEdit.ItemAmount
                    Table.Rows(intDataCur)(6) = objfrmCarryOverEdit.ItemInterval

                    'Tabelle neu einlesen (Die vorherige SelIdx übergeben)
                    Show_Table_CarryOver(Table, TableView, GridView)

                    'The selected row gets lost, restore it...
                    For intCntR = 0 To GridView.RowCount - 1
                        ' Selection is cleared on every row first, so only the edited row ends up
                        ' selected.
                        GridView.Rows(intCntR).Selected = False
                    Next

                    ' intDataCur is a valid grid row here, because the rebuilt view has one row
                    ' per source row.
                    GridView.Rows(intDataCur).Selected = True

                End If
            End If
        End If

        objfrmCarryOverEdit.Dispose()

    End Sub

    ''' <summary>
    ''' The interval menu is attached only to a grid that has rows, so right-clicking an empty grid
    ''' shows no menu; both grids are updated whichever one was rebuilt.
    ''' </summary>
    Private Sub Show_ContextCarryOverManage()

        If dgvIncome.Rows.Count > 0 Then
            dgvIncome.ContextMenuStrip = cmnContextIncExpFix
        Else
            dgvIncome.ContextMenuStrip = Nothing
        End If

        If dgvExpFix.Rows.Count > 0 Then
            dgvExpFix.ContextMenuStrip = cmnContextIncExpFix
        Else
            dgvExpFix.ContextMenuStrip = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns the index of the first source row equal on all seven cells to the lowest-index
    ''' selected grid row, or -1 when the table is null or empty, the grid has no rows, nothing is
    ''' selected, or no row matches. With identical source rows, the first one is returned.
    ''' </summary>
    Private Function SelIdx_CarryOverManageTable(GridView As DataGridView, TableCarryOver As DataTable) As Integer

        Dim intCntR As Integer
        Dim intCntT As Integer
        Dim intRetVal As Integer = -1

        If Not IsNothing(TableCarryOver) Then
            'Nachschauen, ob behelfsmäßige Änderungen notwendig sind (zB Intervall)
            If GridView.Rows.Count > 0 And TableCarryOver.Rows.Count > 0 Then
                'Original Index am Table selektieren
                For intCntR = 0 To GridView.Rows.Count - 1
                    'nur wenn selektiert durchlaufen
                    If CType(GridView.Rows(intCntR), DataGridViewRow).Selected = True Then
                        ' Grid cells are converted to the source column types before comparing,
                        ' and the source interval is translated to match the grid's text.
                        For intCntT = 0 To TableCarryOver.Rows.Count - 1
                            'Intervall nachtragen damit verglichen werden kann (Weil im Grid übersetzt angezeigt).
                            If TableCarryOver.Rows(intCntT)(0) = CStr(GridView.Rows(intCntR).Cells(0).Value) And
                            TableCarryOver.Rows(intCntT)(1) = CStr(GridView.Rows(intCntR).Cells(1).Value) And
                            TableCarryOver.Rows(intCntT)(2) = GridView.Rows(intCntR).Cells(2).Value And
                            TableCarryOver.Rows(intCntT)(3) = CDate(GridView.Rows(intCntR).Cells(3).Value) And
                            TableCarryOver.Rows(intCntT)(4) = CDbl(GridView.Rows(intCntR).Cells(4).Value) And
                            TableCarryOver.Rows(intCntT)(5) = CStr(GridView.Rows(intCntR).Cells(5).Value) And
                            TranslateIntervalCarryOver(TableCarryOver.Rows(intCntT)(6)) = CType(GridView.Rows(intCntR), DataGridViewRow).Cells(6).Value Then
                                intRetVal = intCntT
                                Exit For
                            End If
                        Next
                        ' Only the first selected grid row is looked up; this ends the search even
                        ' when no source row matched it.
                        Exit For
                    End If
                Next
            End If
        End If

        Return intRetVal

    End Function

    ''' <summary>
    ''' Writes the interval code into column 6 of the row at SelIdx; a null table, an empty one, or
    ''' an index of -1 or past the end changes nothing.
    ''' </summary>
    Private Sub Change_CarryOverManageInterval(ByRef TableCarryOver As DataTable, SelIdx As Integer, Interval As String)

        If Not IsNothing(TableCarryOver) Then
            If SelIdx > -1 And TableCarryOver.Rows.Count > 0 Then
                If SelIdx <= TableCarryOver.Rows.Count - 1 Then
                    TableCarryOver.Rows(SelIdx).Item(6) = Interval
                End If
            End If
        End If

    End Sub

End Class
