' Handles the expense grid's delete and edit buttons, the reward-points grid and the interval
' context menu of the income and fixed-expense grids. Before a grid is changed, its column widths
' and sort state are copied into MainOptions. A reward row's balance flows from the grid selection
' into txtRewBalance; Enter or the update button writes it back into TableRewPoints, and
' Show_Table_RewardPoints redraws the grid. tabTableMain.SelectedIndex 0 routes the context menu
' to dgvIncome and TableCarryOverIncome, and any other index routes it to dgvExpFix and
' TableCarryOverExpFix. The Opening handler checks the current interval, and the item clicks write
' a new interval code or remove the carry-over row.
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected expense rows, redraws the grid and then moves the selection back near
    ''' where it was.
    ''' </summary>
    Private Sub btnExpVarDelete_Click(sender As Object, e As EventArgs) Handles btnExpVarDelete.Click

        'ExpVar
        FirstSelIdx = -1
        ' FirstSelIdx is reset and determined before Remove_Items_from_Table runs, so the position
        ' is taken from the grid while the deleted rows still exist;
        ' Select_LastItemBeforeSelIdxGrid later uses that same variable.
        Determine_FirstSelIdxGrid(FirstSelIdx, dgvExpVar)

        ' The layout is saved only when the grid has its full seven-column layout; with any other
        ' column count the saved widths and sort stay as they were.
        If dgvExpVar.ColumnCount = 7 Then
            ' Each width is stored as a fraction of the whole grid width, e.g. a 300 px column in
            ' a 1200 px grid gives 0.25. Column 0 is not stored.
            MainOptions.ColWidthExpVar_Categ = CType(dgvExpVar.Columns(1).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_SubCateg = CType(dgvExpVar.Columns(2).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_Remarks = CType(dgvExpVar.Columns(3).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_Date = CType(dgvExpVar.Columns(4).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_Amount = CType(dgvExpVar.Columns(5).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_Curr = CType(dgvExpVar.Columns(6).Width / dgvExpVar.Size.Width, Single)
            MainOptions.SortExpVarColumn = dgvExpVar.SortedColumn.Index
            MainOptions.SortExpVarDirection = dgvExpVar.SortOrder
        End If

        ' The layout is captured above before the grid is rebuilt by Show_Table.
        Remove_Items_from_Table(TableExpVar, TableExpVarView, dgvExpVar)
        Show_Table(TableExpVar, TableExpVarView, dgvExpVar)
        Select_LastItemBeforeSelIdxGrid(FirstSelIdx, dgvExpVar)

    End Sub

    ''' <summary>
    ''' Saves the same layout as the delete handler and then hands the selected row to
    ''' Change_Item_in_Table.
    ''' </summary>
    Private Sub btnExpVarEdit_Click(sender As Object, e As EventArgs) Handles btnExpVarEdit.Click

        'ExpVar
        If dgvExpVar.ColumnCount = 7 Then
            MainOptions.ColWidthExpVar_Categ = CType(dgvExpVar.Columns(1).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_SubCateg = CType(dgvExpVar.Columns(2).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_Remarks = CType(dgvExpVar.Columns(3).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_Date = CType(dgvExpVar.Columns(4).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_Amount = CType(dgvExpVar.Columns(5).Width / dgvExpVar.Size.Width, Single)
            MainOptions.ColWidthExpVar_Curr = CType(dgvExpVar.Columns(6).Width / dgvExpVar.Size.Width, Single)
            MainOptions.SortExpVarColumn = dgvExpVar.SortedColumn.Index
            MainOptions.SortExpVarDirection = dgvExpVar.SortOrder
        End If

        Change_Item_in_Table(TableExpVar, TableExpVarView, dgvExpVar)

    End Sub

    ''' <summary>
    ''' Either total changing refreshes the profit overview, so it follows the income side as well
    ''' as the expense side.
    ''' </summary>
    Private Sub lblSumIncAmount_TextChanged(sender As Object, e As EventArgs) Handles lblSumIncAmount.TextChanged

        Update_ProfitOverview()

    End Sub

    Private Sub lblSumExpAmount_TextChanged(sender As Object, e As EventArgs) Handles lblSumExpAmount.TextChanged

        Update_ProfitOverview()

    End Sub

    ''' <summary>
    ''' Shows the balance of the first selected reward row in txtRewBalance. The row's name in
    ''' column 0 is looked up in TableRewPoints, and item 2 of the first match is copied; if no name
    ''' matches, the text box keeps its old value.
    ''' </summary>
    Private Sub dgvRewPoints_SelectionChanged(sender As Object, e As EventArgs) Handles dgvRewPoints.SelectionChanged

        Dim SelIdx As Integer = -1
        Dim PointsSelIdx As Integer = -1

        If dgvRewPoints.SelectedRows.Count > 0 Then
            For SelIdx = 0 To dgvRewPoints.Rows.Count - 1
                If dgvRewPoints.Rows(SelIdx).Selected = True Then
                    ' Grid rows beyond the number of rows in TableRewPointsView are ignored.
                    If SelIdx <= TableRewPointsView.Rows.Count - 1 Then
                        For PointsSelIdx = 0 To TableRewPoints.Rows.Count - 1
                            If dgvRewPoints.Rows(SelIdx).Cells(0).Value = TableRewPoints.Rows(PointsSelIdx).Item(0) Then
                                txtRewBalance.Text = CStr(TableRewPoints.Rows(PointsSelIdx).Item(2))
                                Exit For
                            End If
                        Next PointsSelIdx
                        ' Only the first selected row is used, even when several are selected.
                        Exit For
                    End If
                End If
            Next SelIdx
        End If

    End Sub

    ''' <summary>
    ''' Opens the edit dialog for the selected reward entry and writes back any changed name, link
    ''' or remarks. If the grid is empty or TableRewPoints is Nothing, the options form opens on tab
    ''' index 3 instead.
    ''' </summary>
    Private Sub dgvRewPoints_DoubleClick(sender As Object, e As EventArgs) Handles dgvRewPoints.DoubleClick

        Dim SelIdx As Integer
        Dim PointsSelIdx As Integer

        Dim frmEditRewPoints As New frmEditRewPointAcc
        Dim RowsPos As Integer = -1
        Dim PointsPos As Integer = -1

        Dim SetOptions As New frmOptions

        'EditRewPoints
        If dgvRewPoints.ColumnCount = 3 Then
            ' Widths are kept as fractions of the grid width, as for the expense grid, and are
            ' saved before the grid may be redrawn below.
            MainOptions.ColWidthRewName = CType(dgvRewPoints.Columns(0).Width / dgvRewPoints.Size.Width, Single)
            MainOptions.ColWidthRewBalance = CType(dgvRewPoints.Columns(1).Width / dgvRewPoints.Size.Width, Single)
            MainOptions.ColWidthRewLink = CType(dgvRewPoints.Columns(2).Width / dgvRewPoints.Size.Width, Single)
            MainOptions.SortRewColumn = dgvRewPoints.SortedColumn.Index
            MainOptions.SortRewDirection = dgvRewPoints.SortOrder
        End If

        If dgvRewPoints.RowCount > 0 And Not IsNothing(TableRewPoints) Then
            If TableRewPoints.Rows.Count > 0 Then
                'Bestimmung der selektierten Zeilen in der grafischen Oberfläche
                For SelIdx = 0 To dgvRewPoints.RowCount - 1
                    If dgvRewPoints.Rows(SelIdx).Selected Then
                        RowsPos = SelIdx

                        For PointsSelIdx = 0 To TableRewPoints.Rows.Count - 1
                            ' The match needs both the name (item 0) and the shown balance (grid
                            ' column 1 against item 2). This separates entries that share a name
                            ' but have different balances.
                            If dgvRewPoints(0, SelIdx).Value = TableRewPoints.Rows(PointsSelIdx).Item(0) And dgvRewPoints(1, SelIdx).Value = TableRewPoints.Rows(PointsSelIdx).Item(2) Then
                                PointsPos = PointsSelIdx
                                Exit For
                            End If
                        Next PointsSelIdx

                        Exit For
                    End If
                Next SelIdx

                ' PointsPos stays -1 when no row is selected or nothing matches, and then no
                ' dialog is shown.
                If PointsPos > -1 Then
                    'Zeile über Formular bearbeiten
                    frmEditRewPoints.NewItem = False
                    frmEditRewPoints.ItemName = CStr(TableRewPoints.Rows(PointsPos).Item(0))
                    frmEditRewPoints.ItemLink = CStr(TableRewPoints.Rows(PointsPos).Item(3))
                    frmEditRewPoints.ItemRemarks = CStr(TableRewPoints.Rows(PointsPos).Item(4))
                    frmEditRewPoints.ItemSelIdx = -1

                    frmEditRewPoints.ShowDialog()

                    ' A change is detected by comparing the dialog's fields with the stored ones,
                    ' not by the dialog result. If nothing differs, the row, including its date,
                    ' is left untouched.
                    If frmEditRewPoints.ItemName <> TableRewPoints.Rows(PointsPos).Item(0) Or frmEditRewPoints.ItemLink <> TableRewPoints.Rows(PointsPos).Item(3) Or frmEditRewPoints.ItemRemarks <> TableRewPoints.Rows(PointsPos).Item(4) Then
                        TableRewPoints.Rows(PointsPos).Item(0) = frmEditRewPoints.ItemName
                        ' Item 1 holds the date of the last change, so an edit stamps it with
                        ' today's date.
                        TableRewPoints.Rows(PointsPos).Item(1) = Date.Today
                        TableRewPoints.Rows(PointsPos).Item(3) = frmEditRewPoints.ItemLink
                        TableRewPoints.Rows(PointsPos).Item(4) = frmEditRewPoints.ItemRemarks
                        Show_Table_RewardPoints()

                        'SelIdx wiederherstellen sofern noch möglich
                        For SelIdx = 0 To dgvRewPoints.RowCount - 1
                            dgvRewPoints.Rows(SelIdx).Selected = False
                        Next SelIdx
                        dgvRewPoints.Rows(RowsPos).Selected = True
                    End If
                End If
            End If

        Else
            'Optionenformular öffnen
            SetOptions.tabOptions.SelectedIndex = 3
            Open_Options(SetOptions)
        End If

        ' Both forms are created at the start of every call and disposed here, whichever branch
        ' ran.
        frmEditRewPoints.Dispose()
        SetOptions.Dispose()

    End Sub

    ''' <summary>
    ''' Shows a hand cursor over the link cells. GridHeight is the header height plus every row's
    ''' height, e.g. a 23 px header and three 22 px rows give 89. The hand appears when 23 &lt; Y
    ''' &lt;= 89 and X lies past the first two columns.
    ''' </summary>
    Private Sub dgvRewPoints_MouseMove(sender As Object, e As MouseEventArgs) Handles dgvRewPoints.MouseMove

        Dim GridHeight As Single = 0
        Dim SelIdx As Integer = 0

        ' With no rows, the cursor is left unchanged.
        If dgvRewPoints.RowCount > 0 Then
            GridHeight = dgvRewPoints.ColumnHeadersHeight
            For SelIdx = 0 To dgvRewPoints.RowCount - 1
                GridHeight += dgvRewPoints.Rows(SelIdx).Height
            Next SelIdx

            If e.Y > dgvRewPoints.ColumnHeadersHeight And e.Y <= GridHeight And e.X >= dgvRewPoints.Columns(0).Width + dgvRewPoints.Columns(1).Width Then
                dgvRewPoints.Cursor = Cursors.Hand
            Else
                dgvRewPoints.Cursor = Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' A left click on a link cell opens that link.
    ''' </summary>
    Private Sub dgvRewPoints_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvRewPoints.MouseDown

        Dim SelIdx As Integer = 0
        Dim GridHeight As Single = 0

        If dgvRewPoints.Rows.Count > 0 Then

            ' Determine whether the user clicked a cell. 
            If e.Button = MouseButtons.Left Then

                ' GridHeight here sums only the rows, so the test below adds the header height
                ' itself. The upper bound is strict, unlike the one in MouseMove.
                For SelIdx = 0 To dgvRewPoints.Rows.Count - 1
                    GridHeight += dgvRewPoints.Rows(SelIdx).Height
                Next SelIdx

                'Kontextmenü
                GridView_RightClick(dgvRewPoints, e)

                ' The click area is the same as the hand-cursor area. Every selected row with a
                ' non-empty column 2 is then opened with Process.Start.
                If e.Y > dgvRewPoints.ColumnHeadersHeight And e.Y < dgvRewPoints.ColumnHeadersHeight + GridHeight And e.X >= dgvRewPoints.Columns(0).Width + dgvRewPoints.Columns(1).Width Then
                    For SelIdx = 0 To dgvRewPoints.Rows.Count - 1
                        If dgvRewPoints.Rows(SelIdx).Selected And CStr(dgvRewPoints.Item(2, SelIdx).Value) <> "" Then
                            Try
                                Process.Start(CStr(dgvRewPoints.Item(2, SelIdx).Value))
                            Catch mye As Exception
                                ' A failure to start the link is reported in German only for
                                ' "Deutsch"; every other language value gets the English text.
                                Select Case MainOptions.Language
                                    Case "Deutsch"
                                        MsgBox("Der Link konnte nicht geöffnet werden. Doppelklicken Sie das Feld und ersetzen Sie den Link mit der korrekten URL.", 0, MsgTitle)
                                    Case "English"
                                        MsgBox("The link could not be opened. Double click the field and replace the link with a valid URL.", 0, MsgTitle)
                                    Case Else
                                        MsgBox("The link could not be opened. Double click the field and replace the link with a valid URL.", 0, MsgTitle)
                                End Select
                            End Try
                        End If
                    Next SelIdx
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Calls Kontr_TextBox_Zahl with the balance text and the caret position, then puts the caret
    ''' back at whatever SelPos holds after the call, so typing continues at the same place.
    ''' </summary>
    Private Sub txtRewBalance_TextChanged(sender As Object, e As EventArgs) Handles txtRewBalance.TextChanged

        Dim SelPos As Integer

        SelPos = txtRewBalance.SelectionStart
        Kontr_TextBox_Zahl(txtRewBalance.Text, SelPos)
        txtRewBalance.SelectionStart = SelPos

    End Sub

    Private Sub txtRewBalance_Click(sender As Object, e As EventArgs) Handles txtRewBalance.Click

        ' Selects the whole balance on a click, so typing replaces the old value.
        txtRewBalance.SelectAll()

    End Sub

    Private Sub txtRewBalance_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRewBalance.KeyPress

        ' ChrW(13) is the Enter key. The update handler is called directly, with the key event
        ' passed as its EventArgs.
        If e.KeyChar = ChrW(13) Then
            'Enter gedrückt
            btnRewUpdate_Click(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' Writes txtRewBalance into item 2 of the entry whose name matches the first selected grid
    ''' row, and stamps item 1 with today's date. An empty text box, no selection or no name match
    ''' changes nothing.
    ''' </summary>
    Private Sub btnRewUpdate_Click(sender As Object, e As EventArgs) Handles btnRewUpdate.Click

        Dim SelIdx As Integer = -1
        Dim PointsSelIdx As Integer = -1

        'EditRewPoints
        If txtRewBalance.Text <> "" Then
            If dgvRewPoints.SelectedRows.Count > 0 Then
                'Bestimmung der selektierten Zeilen in der grafischen Oberfläche
                For SelIdx = 0 To dgvRewPoints.Rows.Count - 1
                    If dgvRewPoints.Rows(SelIdx).Selected = True Then
                        If SelIdx <= TableRewPointsView.Rows.Count - 1 Then
                            For PointsSelIdx = 0 To TableRewPoints.Rows.Count - 1
                                If dgvRewPoints.Rows(SelIdx).Cells(0).Value = TableRewPoints.Rows(PointsSelIdx).Item(0) Then
                                    TableRewPoints.Rows(PointsSelIdx).Item(1) = Date.Today
                                    ' The balance is stored as the text box string, as entered.
                                    TableRewPoints.Rows(PointsSelIdx).Item(2) = txtRewBalance.Text
                                    ' After the redraw, the same grid position is selected again
                                    ' and the text is selected, ready for the next value.
                                    Show_Table_RewardPoints()
                                    dgvRewPoints.Rows(SelIdx).Selected = True
                                    txtRewBalance.SelectAll()
                                    Exit For
                                End If
                            Next PointsSelIdx
                            Exit For
                        End If
                    End If
                Next SelIdx
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the check mark on the interval item that matches the selected row's carry-over entry
    ''' before the menu opens.
    ''' </summary>
    Private Sub cmnContextIncExpFix_Opening(sender As Object, e As CancelEventArgs) Handles cmnContextIncExpFix.Opening
        ' On a right-click on a column header, Mono opens the grid's own menu as well, before the
        ' header's menu (GridView_MouseUp); .NET opens only the header's menu.
        Dim Grid As DataGridView = If(tabTableMain.SelectedIndex = 0, dgvIncome, dgvExpFix)
        ' Cursor.Position is in screen coordinates and is converted to the grid's client
        ' coordinates for HitTest.
        Dim Pos As Point = Grid.PointToClient(Cursor.Position)
        If Grid.HitTest(Pos.X, Pos.Y).Type = DataGridViewHitTestType.ColumnHeader Then
            e.Cancel = True
            Exit Sub
        End If

        Dim SelIdx As Integer = -1

        'Set the appropriate items to be checked, if necessary.
        cmnWeekly.Checked = False
        cmnBiWeekly.Checked = False
        cmnMonthly.Checked = False
        cmnQuarterly.Checked = False
        cmnSemiAnnual.Checked = False
        cmnAnnual.Checked = False
        cmnUserDefined.Checked = False
        cmnNotCarryOver.Checked = False

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            If SelIdx > -1 And SelIdx <= TableCarryOverIncome.Rows.Count - 1 Then
                ' Item 6 holds the interval code. TranslateIntervalCarryOver turns it into text,
                ' which is compared with each menu item's text, and the first item that matches is
                ' checked. A code matching none of the six fixed intervals falls through to
                ' user-defined.
                If cmnWeekly.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(SelIdx).Item(6)) Then
                    cmnWeekly.Checked = True
                    cmnWeekly.Select()
                ElseIf cmnBiWeekly.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(SelIdx).Item(6)) Then
                    cmnBiWeekly.Checked = True
                    cmnBiWeekly.Select()
                ElseIf cmnMonthly.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(SelIdx).Item(6)) Then
                    cmnMonthly.Checked = True
                    cmnMonthly.Select()
                ElseIf cmnQuarterly.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(SelIdx).Item(6)) Then
                    cmnQuarterly.Checked = True
                    cmnQuarterly.Select()
                ElseIf cmnSemiAnnual.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(SelIdx).Item(6)) Then
                    cmnSemiAnnual.Checked = True
                    cmnSemiAnnual.Select()
                ElseIf cmnAnnual.Text = TranslateIntervalCarryOver(TableCarryOverIncome.Rows(SelIdx).Item(6)) Then
                    cmnAnnual.Checked = True
                    cmnAnnual.Select()
                Else
                    cmnUserDefined.Checked = True
                    cmnUserDefined.Select()
                End If
            Else
                cmnNotCarryOver.Checked = True
                cmnNotCarryOver.Select()
            End If
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            ' Same choice as for income, read from TableCarryOverExpFix.
            If SelIdx > -1 And SelIdx <= TableCarryOverExpFix.Rows.Count - 1 Then
                If cmnWeekly.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(SelIdx).Item(6)) Then
                    cmnWeekly.Checked = True
                    cmnWeekly.Select()
                ElseIf cmnBiWeekly.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(SelIdx).Item(6)) Then
                    cmnBiWeekly.Checked = True
                    cmnBiWeekly.Select()
                ElseIf cmnMonthly.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(SelIdx).Item(6)) Then
                    cmnMonthly.Checked = True
                    cmnMonthly.Select()
                ElseIf cmnQuarterly.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(SelIdx).Item(6)) Then
                    cmnQuarterly.Checked = True
                    cmnQuarterly.Select()
                ElseIf cmnSemiAnnual.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(SelIdx).Item(6)) Then
                    cmnSemiAnnual.Checked = True
                    cmnSemiAnnual.Select()
                ElseIf cmnAnnual.Text = TranslateIntervalCarryOver(TableCarryOverExpFix.Rows(SelIdx).Item(6)) Then
                    cmnAnnual.Checked = True
                    cmnAnnual.Select()
                Else
                    cmnUserDefined.Checked = True
                    cmnUserDefined.Select()
                End If
            Else
                cmnNotCarryOver.Checked = True
                cmnNotCarryOver.Select()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each interval item differs only in the code it writes: "1_w", "2_w", "1_m", "3_m", "6_m",
    ''' "1_y" or "userdef". The code goes into the carry-over row of the grid on the active tab.
    ''' </summary>
    Private Sub cmnWeekly_Click(sender As Object, e As EventArgs) Handles cmnWeekly.Click

        Dim SelIdx As Integer = -1

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            ' SelIdx is passed on without a range check; Change_CarryOverInterval receives it
            ' together with the table and the grid.
            Change_CarryOverInterval(TableCarryOverIncome, dgvIncome, SelIdx, "1_w")
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            Change_CarryOverInterval(TableCarryOverExpFix, dgvExpFix, SelIdx, "1_w")
        End If

    End Sub

    Private Sub cmnBiWeekly_Click(sender As Object, e As EventArgs) Handles cmnBiWeekly.Click

        Dim SelIdx As Integer = -1

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            Change_CarryOverInterval(TableCarryOverIncome, dgvIncome, SelIdx, "2_w")
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            Change_CarryOverInterval(TableCarryOverExpFix, dgvExpFix, SelIdx, "2_w")
        End If

    End Sub
    Private Sub cmnMonthly_Click(sender As Object, e As EventArgs) Handles cmnMonthly.Click

        Dim SelIdx As Integer = -1

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            Change_CarryOverInterval(TableCarryOverIncome, dgvIncome, SelIdx, "1_m")
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            Change_CarryOverInterval(TableCarryOverExpFix, dgvExpFix, SelIdx, "1_m")
        End If

    End Sub

    Private Sub cmnQuarterly_Click(sender As Object, e As EventArgs) Handles cmnQuarterly.Click

        Dim SelIdx As Integer = -1

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            Change_CarryOverInterval(TableCarryOverIncome, dgvIncome, SelIdx, "3_m")
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            Change_CarryOverInterval(TableCarryOverExpFix, dgvExpFix, SelIdx, "3_m")
        End If

    End Sub

    Private Sub cmnSemiAnnual_Click(sender As Object, e As EventArgs) Handles cmnSemiAnnual.Click

        Dim SelIdx As Integer = -1

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            Change_CarryOverInterval(TableCarryOverIncome, dgvIncome, SelIdx, "6_m")
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            Change_CarryOverInterval(TableCarryOverExpFix, dgvExpFix, SelIdx, "6_m")
        End If

    End Sub

    Private Sub cmnAnnual_Click(sender As Object, e As EventArgs) Handles cmnAnnual.Click

        Dim SelIdx As Integer = -1

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            Change_CarryOverInterval(TableCarryOverIncome, dgvIncome, SelIdx, "1_y")
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            Change_CarryOverInterval(TableCarryOverExpFix, dgvExpFix, SelIdx, "1_y")
        End If

    End Sub

    Private Sub cmnUserDefined_Click(sender As Object, e As EventArgs) Handles cmnUserDefined.Click

        Dim SelIdx As Integer = -1

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            Change_CarryOverInterval(TableCarryOverIncome, dgvIncome, SelIdx, "userdef")
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            Change_CarryOverInterval(TableCarryOverExpFix, dgvExpFix, SelIdx, "userdef")
        End If

    End Sub

    ''' <summary>
    ''' Stops carrying over the selected row by removing its entry from the carry-over table of the
    ''' active tab. Per the comment below, this is the only place where such a row is removed, not
    ''' when the user adds or deletes an entry.
    ''' </summary>
    Private Sub cmnNotCarryOver_Click(sender As Object, e As EventArgs) Handles cmnNotCarryOver.Click

        'Delete entry from CarryOverIncome table manually and not at add/delete by user
        Dim SelIdx As Integer = -1

        If tabTableMain.SelectedIndex = 0 Then
            'Income
            SelIdx = SelIdx_CarryOverTable(dgvIncome, TableCarryOverIncome)

            ' The row is removed only when SelIdx is a valid index of the table; otherwise nothing
            ' happens. The Count > 0 test is already implied by the range test.
            If SelIdx > -1 And TableCarryOverIncome.Rows.Count > 0 And SelIdx <= TableCarryOverIncome.Rows.Count - 1 Then
                'Eintrag aus Table löschen
                TableCarryOverIncome.Rows.RemoveAt(SelIdx)
            End If
        Else
            'ExpFix
            SelIdx = SelIdx_CarryOverTable(dgvExpFix, TableCarryOverExpFix)

            ' Same guard for the fixed-expense carry-over table.
            If SelIdx > -1 And TableCarryOverExpFix.Rows.Count > 0 And SelIdx <= TableCarryOverExpFix.Rows.Count - 1 Then
                'Eintrag aus Table löschen
                TableCarryOverExpFix.Rows.RemoveAt(SelIdx)
            End If
        End If

    End Sub

End Class
