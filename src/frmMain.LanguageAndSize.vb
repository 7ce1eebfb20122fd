' Localizes and lays out the main household-book window of a Windows Forms app, driven by the
' shared MainOptions settings. SetLanguageMain rebuilds the tooltip array, optionally converts the
' full-version price into the default currency, and then writes every caption for the chosen
' language. SetCurrencyMain copies the default currency name onto the currency labels. SetFormSize
' first saves the user's current column widths as fractions of each grid's width, then repositions
' the controls against the new client size. It finishes by calling Set_ColumnWidth and
' Show_Summary so the grids and summary labels match the new layout.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds all language-dependent texts. It can run more than once, because the tooltip array
    ''' is disposed and recreated each time and the cmbShow list is cleared before it is refilled,
    ''' so nothing is duplicated.
    ''' </summary>
    Private Sub SetLanguageMain()
        Dim iLoop As Integer = 0
        ' -1 is the "no value" sentinel for both numbers. The button caption shows the converted
        ' price only when it has been replaced by a real result.
        Dim sngExchRate As Single = -1
        Dim sngFullVersionPrice As Single = -1

        'Tooltips definieren:
        If Not IsNothing(ttpButtons) Then
            ' Disposes the ToolTip objects from a previous call before the array is replaced, so
            ' repeated language switches do not leave old tooltip components behind.
            For iLoop = 0 To UBound(ttpButtons)
                If Not IsNothing(ttpButtons(iLoop)) Then ttpButtons(iLoop).Dispose()
            Next
        End If
        ' ReDim without Preserve gives 18 fresh slots, indices 0 to 17, which match the indices
        ' used in every language branch below.
        ReDim ttpButtons(17)
        For iLoop = 0 To UBound(ttpButtons)
            ttpButtons(iLoop) = New ToolTip
        Next

        'Preis für Vollversion berechnen:
        If Not MainOptions.DefCurr.Name = "EUR" And MainOptions.CurrentExchRate Then
            If Not IsNothing(Currencies) Then
                ' The conversion is only attempted for a non-EUR default currency when
                ' CurrentExchRate is set. The list must also have at least two entries, because
                ' UBound > 0 skips an array with a single element.
                If UBound(Currencies) > 0 Then
                    For iLoop = 0 To UBound(Currencies)
                        If Currencies(iLoop).Name = MainOptions.DefCurr.Name Then
                            ' Only a currency entry dated today counts. If the matching entry
                            ' carries an older date, sngExchRate stays -1 and the button shows the
                            ' euro price alone.
                            If Currencies(iLoop).CurrencyDate = Today() Then
                                ' The rate is the Factor of entry 0 divided by the default
                                ' currency's Factor. For example, factors 2 and 4 give 0.5, and a
                                ' FullVersionPrice of "20" then gives 10, shown as "10.00".
                                sngExchRate = Currencies(0).Factor / MainOptions.DefCurr.Factor
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        End If

        ' Val turns the price text into a number. A non-numeric text yields 0, which still passes
        ' the sentinel test and prints as "0.00".
        If sngExchRate > -1 Then
            sngFullVersionPrice = Val(FullVersionPrice) * sngExchRate
        End If

        ' Any language other than "Deutsch" or "English" falls through to Case Else, which repeats
        ' the English texts. A change to the English captions must therefore be made in both
        ' branches.
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = "Haushaltsbuch"

                'Tooltips:
                ttpButtons(0).SetToolTip(btnPrint, "Drucken...")
                ttpButtons(1).SetToolTip(btnOptions, "Optionen...")
                ttpButtons(2).SetToolTip(btnInfo, "Info...")
                ' Slot 3 serves all three edit buttons and slot 4 all three delete buttons, since
                ' one ToolTip component can hold texts for several controls. This is why 18 slots
                ' cover more than 18 controls.
                ttpButtons(3).SetToolTip(btnIncEdit, "Eintrag bearbeiten...")
                ttpButtons(3).SetToolTip(btnExpFixEdit, "Eintrag bearbeiten...")
                ttpButtons(3).SetToolTip(btnExpVarEdit, "Eintrag bearbeiten...")
                ttpButtons(4).SetToolTip(btnIncDelete, "Eintrag löschen...")
                ttpButtons(4).SetToolTip(btnExpFixDelete, "Eintrag löschen...")
                ttpButtons(4).SetToolTip(btnExpVarDelete, "Eintrag löschen...")
                ttpButtons(5).SetToolTip(btnRewUpdate, "Konto aktualisieren...")
                ttpButtons(6).SetToolTip(dtpDate, "Wählen Sie das Datum für die Anzeige...")
                ttpButtons(7).SetToolTip(cmbShow, "Wählen Sie das Zeitintervall für die Anzeige...")
                ttpButtons(8).SetToolTip(btnImport, "Importieren...(*.csv, *.txt, ältere Versionen)")
                ttpButtons(9).SetToolTip(btnExport, "Exportieren/Backup...(*.csv, *.txt)")
                ttpButtons(10).SetToolTip(btnHelp, "Online Hilfe...")
                ttpButtons(11).SetToolTip(btnCalc, "Taschenrechner...")
                ttpButtons(12).SetToolTip(btnCurrCalc, "Währungsrechner...")
                ttpButtons(13).SetToolTip(btnRegister, "Online Registrierung bei Talmera Software um neueste Informationen und Updates zu erhalten...")
                ttpButtons(14).SetToolTip(btnOverView, "Übersicht...")
                ttpButtons(15).SetToolTip(btnExpenses, "Verteilung...")
                ttpButtons(16).SetToolTip(btnDevelopment, "Entwicklung...")
                ttpButtons(17).SetToolTip(btnFullVersion, "Klicken Sie hier um die Vollversion zu erwerben oder zu aktivieren...")

                'Kontext-Menüs:
                cmnContextHeader.Items.Item(0).Text = "Spaltenbreite zurücksetzen..."
                ' The context-menu items are addressed by position, so these eight assignments
                ' assume the menu holds at least eight items in the order weekly through "do not
                ' carry over".
                cmnContextIncExpFix.Items.Item(0).Text = "Wӧchentlich"
                cmnContextIncExpFix.Items.Item(1).Text = "Zwei-wӧchentlich"
                cmnContextIncExpFix.Items.Item(2).Text = "Monatlich"
                cmnContextIncExpFix.Items.Item(3).Text = "Vierteljӓhrlich"
                cmnContextIncExpFix.Items.Item(4).Text = "Halbjӓhrlich"
                cmnContextIncExpFix.Items.Item(5).Text = "Jӓhrlich"
                cmnContextIncExpFix.Items.Item(6).Text = "Benutzerdefinert"
                cmnContextIncExpFix.Items.Item(7).Text = "NICHT automatisch übernehmen..."

                tabMenuEval.Text = "Auswertung"
                tabMenuTools.Text = "Extras"

                txtSearch.Text = "Suchen..." 'Enthält die Standartanzeige im Suchfeld
                btnSearchNext.Text = "Weiter"

                'Knopf für Vollversion:
                If sngFullVersionPrice > -1 Then
                    ' The euro price text is always shown. The converted amount and the default
                    ' currency name are appended in brackets only when a same-day rate was found
                    ' above.
                    Me.btnFullVersion.Text = "Vollversion aktivieren / kaufen für " & FullVersionPrice & " € (" & Format(sngFullVersionPrice, "0.00") & " " & MainOptions.DefCurr.Name & ")"
                Else
                    Me.btnFullVersion.Text = "Vollversion aktivieren / kaufen für " & FullVersionPrice & " €"
                End If

                lblShow.Text = "...Anzeige:"

                ' The items are cleared and re-added in a fixed order, day through user-defined,
                ' so code that reads the selected index of cmbShow depends on this order.
                cmbShow.Items.Clear()
                cmbShow.Items.Add("gewählter Tag...")
                cmbShow.Items.Add("gewählte Woche...")
                cmbShow.Items.Add("gewählter Monat...")
                cmbShow.Items.Add("gewähltes Jahr...")
                cmbShow.Items.Add("alle Daten...")
                cmbShow.Items.Add("benutzerdefiniert...")

                grpNewItem.Text = "Neuer Eintrag..."
                rdbIncome.Text = "Einnahme"
                rdbExpFix.Text = "Fixe Ausgabe"
                rdbExpVar.Text = "Variable Ausgabe"
                btnAddIncExp.Text = "Hinzufügen..."
                txtNewItemRemarks.Text = "Bemerkungen..."

                grpSummary.Text = "Zusammenfassung..."
                lblSumIncome.Text = "Einnahmen:"
                lblSumExpenses.Text = "Ausgaben:"
                lblSumProfit.Text = "Übersch. / Fehlbetr."

                tabIncome.Text = "Einnahmen"
                tabExpFix.Text = "Fixe Ausgaben"
                tabExpVar.Text = "Variable Ausgaben"
                tabRewPoints.Text = "Punktekonten"

                lblTabIncTotal.Text = "Summe:"
                lblTabExpFixTotal.Text = "Summe:"
                lblTabExpVarTotal.Text = "Summe:"

                lblRewBalance.Text = "Kontostand:"

            ' Mirrors the German branch line by line with English texts. Tooltip slot numbers and
            ' menu item indices must stay aligned across all three branches.
            Case "English"
                Text = "Household Accounting Book"

                'Tooltips:
                ttpButtons(0).SetToolTip(btnPrint, "Print...")
                ttpButtons(1).SetToolTip(btnOptions, "Options...")
                ttpButtons(2).SetToolTip(btnInfo, "Info...")
                ttpButtons(3).SetToolTip(btnIncEdit, "Edit item...")
                ttpButtons(3).SetToolTip(btnExpFixEdit, "Edit item...")
                ttpButtons(3).SetToolTip(btnExpVarEdit, "Edit item...")
                ttpButtons(4).SetToolTip(btnIncDelete, "Delete item...")
                ttpButtons(4).SetToolTip(btnExpFixDelete, "Delete item...")
                ttpButtons(4).SetToolTip(btnExpVarDelete, "Delete item...")
                ttpButtons(5).SetToolTip(btnRewUpdate, "Update account...")
                ttpButtons(6).SetToolTip(dtpDate, "Select the date for showing entries...")
                ttpButtons(7).SetToolTip(cmbShow, "Select the time interval for showing entries...")
                ttpButtons(8).SetToolTip(btnImport, "Import...(*.csv, *.txt, older versions)")
                ttpButtons(9).SetToolTip(btnExport, "Export/Backup...(*.csv, *.txt)")
                ttpButtons(10).SetToolTip(btnHelp, "Online help...")
                ttpButtons(11).SetToolTip(btnCalc, "Calculator...")
                ttpButtons(12).SetToolTip(btnCurrCalc, "Currency calculator...")
                ttpButtons(13).SetToolTip(btnRegister, "Register online with Talmera Software to recive latest information and update...")
                ttpButtons(14).SetToolTip(btnOverView, "Overview...")
                ttpButtons(15).SetToolTip(btnExpenses, "Distribution...")
                ttpButtons(16).SetToolTip(btnDevelopment, "Development...")
                ttpButtons(17).SetToolTip(btnFullVersion, "Click here to buy or activate the full version of this software...")

                'Kontext-Menüs:
                cmnContextHeader.Items.Item(0).Text = "Reset column width..."
                cmnContextIncExpFix.Items.Item(0).Text = "Weekly"
                cmnContextIncExpFix.Items.Item(1).Text = "Bi-weekly"
                cmnContextIncExpFix.Items.Item(2).Text = "Monthly"
                cmnContextIncExpFix.Items.Item(3).Text = "Quarterly"
                cmnContextIncExpFix.Items.Item(4).Text = "Semi-annually"
                cmnContextIncExpFix.Items.Item(5).Text = "Annually"
                cmnContextIncExpFix.Items.Item(6).Text = "User defined"
                cmnContextIncExpFix.Items.Item(7).Text = "Do NOT carry over automatically..."

                tabMenuEval.Text = "Evaluation"
                tabMenuTools.Text = "Tools"

                txtSearch.Text = "Search..." 'Enthält die Standartanzeige im Suchfeld
                btnSearchNext.Text = "Next"

                'Knopf für Vollversion:
                If sngFullVersionPrice > -1 Then
                    Me.btnFullVersion.Text = "Activate / Buy Full Version for " & FullVersionPrice & " € (" & Format(sngFullVersionPrice, "0.00") & " " & MainOptions.DefCurr.Name & ")"
                Else
                    Me.btnFullVersion.Text = "Activate / Buy Full Version for " & FullVersionPrice & " €"
                End If

                lblShow.Text = "...show:"

                cmbShow.Items.Clear()
                cmbShow.Items.Add("selected day...")
                cmbShow.Items.Add("selected week...")
                cmbShow.Items.Add("selected month...")
                cmbShow.Items.Add("selected year...")
                cmbShow.Items.Add("all data...")
                cmbShow.Items.Add("user defined...")

                grpNewItem.Text = "Add new item..."
                rdbIncome.Text = "Income"
                rdbExpFix.Text = "Fixed Expense"
                rdbExpVar.Text = "Variable Expense"
                btnAddIncExp.Text = "Add..."
                txtNewItemRemarks.Text = "Remarks..."

                grpSummary.Text = "Total summary..."
                lblSumIncome.Text = "Income:"
                lblSumExpenses.Text = "Expenses:"
                lblSumProfit.Text = "Profit / Loss:"

                tabIncome.Text = "Income"
                tabExpFix.Text = "Fixed Expenses"
                tabExpVar.Text = "Variable Expenses"
                tabRewPoints.Text = "Reward Points"

                lblTabIncTotal.Text = "Total:"
                lblTabExpFixTotal.Text = "Total:"
                lblTabExpVarTotal.Text = "Total:"

                lblRewBalance.Text = "Balance:"

            ' Fallback for unknown language settings. It is identical to the English branch.
            Case Else
                Text = "Household Accounting Book"

                'Tooltips:
                ttpButtons(0).SetToolTip(btnPrint, "Print...")
                ttpButtons(1).SetToolTip(btnOptions, "Options...")
                ttpButtons(2).SetToolTip(btnInfo, "Info...")
                ttpButtons(3).SetToolTip(btnIncEdit, "Edit item...")
                ttpButtons(3).SetToolTip(btnExpFixEdit, "Edit item...")
                ttpButtons(3).SetToolTip(btnExpVarEdit, "Edit item...")
                ttpButtons(4).SetToolTip(btnIncDelete, "Delete item...")
                ttpButtons(4).SetToolTip(btnExpFixDelete, "Delete item...")
                ttpButtons(4).SetToolTip(btnExpVarDelete, "Delete item...")
                ttpButtons(5).SetToolTip(btnRewUpdate, "Update account...")
                ttpButtons(6).SetToolTip(dtpDate, "Select the date for showing entries...")
                ttpButtons(7).SetToolTip(cmbShow, "Select the time interval for showing entries...")
                ttpButtons(8).SetToolTip(btnImport, "Import...(*.csv, *.txt, older versions)")
                ttpButtons(9).SetToolTip(btnExport, "Export/Backup...(*.csv, *.txt)")
                ttpButtons(10).SetToolTip(btnHelp, "Online help...")
                ttpButtons(11).SetToolTip(btnCalc, "Calculator...")
                ttpButtons(12).SetToolTip(btnCurrCalc, "Currency calculator...")
                ttpButtons(13).SetToolTip(btnRegister, "Register online with Talmera Software to recive latest information and update...")
                ttpButtons(14).SetToolTip(btnOverView, "Overview...")
                ttpButtons(15).SetToolTip(btnExpenses, "Distribution...")
                ttpButtons(16).SetToolTip(btnDevelopment, "Development...")
                ttpButtons(17).SetToolTip(btnFullVersion, "Click here to buy or activate the full version of this software...")


                'Kontext-Menüs:
                cmnContextHeader.Items.Item(0).Text = "Reset column width..."
                cmnContextIncExpFix.Items.Item(0).Text = "Weekly"
                cmnContextIncExpFix.Items.Item(1).Text = "Bi-weekly"
                cmnContextIncExpFix.Items.Item(2).Text = "Monthly"
                cmnContextIncExpFix.Items.Item(3).Text = "Quarterly"
                cmnContextIncExpFix.Items.Item(4).Text = "Semi-annually"
                cmnContextIncExpFix.Items.Item(5).Text = "Annually"
                cmnContextIncExpFix.Items.Item(6).Text = "User defined"
                cmnContextIncExpFix.Items.Item(7).Text = "Do NOT carry over automatically..."

                tabMenuEval.Text = "Evaluation"
                tabMenuTools.Text = "Tools"

                txtSearch.Text = "Search..." 'Enthält die Standartanzeige im Suchfeld
                btnSearchNext.Text = "Next"

                'Knopf für Vollversion:
                If sngFullVersionPrice > -1 Then
                    Me.btnFullVersion.Text = "Activate / Buy Full Version for " & FullVersionPrice & " € (" & Format(sngFullVersionPrice, "0.00") & " " & MainOptions.DefCurr.Name & ")"
                Else
                    Me.btnFullVersion.Text = "Activate / Buy Full Version for " & FullVersionPrice & " €"
                End If

                lblShow.Text = "...show:"

                cmbShow.Items.Clear()
                cmbShow.Items.Add("selected day...")
                cmbShow.Items.Add("selected week...")
                cmbShow.Items.Add("selected month...")
                cmbShow.Items.Add("selected year...")
                cmbShow.Items.Add("all data...")
                cmbShow.Items.Add("user defined...")

                grpNewItem.Text = "Add new item..."
                rdbIncome.Text = "Income"
                rdbExpFix.Text = "Fixed Expense"
                rdbExpVar.Text = "Variable Expense"
                btnAddIncExp.Text = "Add..."
                txtNewItemRemarks.Text = "Remarks..."

                grpSummary.Text = "Total summary..."
                lblSumIncome.Text = "Income:"
                lblSumExpenses.Text = "Expenses:"
                lblSumProfit.Text = "Profit / Loss:"

                tabIncome.Text = "Income"
                tabExpFix.Text = "Fixed Expenses"
                tabExpVar.Text = "Variable Expenses"
                tabRewPoints.Text = "Reward Points"

                lblTabIncTotal.Text = "Total:"
                lblTabExpFixTotal.Text = "Total:"
                lblTabExpVarTotal.Text = "Total:"

                lblRewBalance.Text = "Balance:"

        End Select
    End Sub

    ''' <summary>
    ''' Shows the default currency name beside the new-item amount, the three summary totals and the
    ''' three tab totals, seven labels in all.
    ''' </summary>
    Private Sub SetCurrencyMain()
        lblNewItemCurr.Text = MainOptions.DefCurr.Name
        lblSumExpCurr.Text = MainOptions.DefCurr.Name
        lblSumIncCurr.Text = MainOptions.DefCurr.Name
        lblSumProfitCurr.Text = MainOptions.DefCurr.Name
        lblTabIncCurr.Text = MainOptions.DefCurr.Name
        lblTabExpFixCurr.Text = MainOptions.DefCurr.Name
        lblTabExpVarCurr.Text = MainOptions.DefCurr.Name
    End Sub

    ''' <summary>
    ''' When DefColumnWidth is False, the current column widths are saved as ratios before any
    ''' control is resized. When it is True, the saved MainOptions ratios are left as they are, and
    ''' the later Set_ColumnWidth call works from those.
    ''' </summary>
    Private Sub SetFormSize(ByVal DefColumnWidth As Boolean)
        Dim sngHSpace As Single = 12
        Dim sngVSpace As Single = 12
        Dim sngVSpace2 As Single = 12
        Dim sngTabHSpace As Single = 6
        Dim sngTabHSpace2 As Single = 6
        Dim sngTabVSpace As Single = 6

        If DefColumnWidth = False Then
            'Nicht bei Standardbreite für Spalten...
            'Wenn Benutzer Spaltenbreite verändert:
            'Aktuelle Breite aller benötigten Spalten bestimmen:
            If dgvIncome.ColumnCount = 7 And dgvIncome.Size.Width > 0 Then
                ' Each ratio is the column width divided by the grid width. For example, 150 px in
                ' a 600 px grid stores 0.25. Column 0 is not saved, and the column count and width
                ' > 0 checks guard the indices and the division.
                MainOptions.ColWidthInc_Categ = dgvIncome.Columns(1).Width / dgvIncome.Size.Width
                MainOptions.ColWidthInc_SubCateg = dgvIncome.Columns(2).Width / dgvIncome.Size.Width
                MainOptions.ColWidthInc_Remarks = dgvIncome.Columns(3).Width / dgvIncome.Size.Width
                MainOptions.ColWidthInc_Date = dgvIncome.Columns(4).Width / dgvIncome.Size.Width
                MainOptions.ColWidthInc_Amount = dgvIncome.Columns(5).Width / dgvIncome.Size.Width
                MainOptions.ColWidthInc_Curr = dgvIncome.Columns(6).Width / dgvIncome.Size.Width
            End If
            If dgvExpFix.ColumnCount = 7 And dgvExpFix.Size.Width > 0 Then
                MainOptions.ColWidthExpFix_Categ = dgvExpFix.Columns(1).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFix_SubCateg = dgvExpFix.Columns(2).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFix_Remarks = dgvExpFix.Columns(3).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFix_Date = dgvExpFix.Columns(4).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFix_Amount = dgvExpFix.Columns(5).Width / dgvExpFix.Size.Width
                MainOptions.ColWidthExpFix_Curr = dgvExpFix.Columns(6).Width / dgvExpFix.Size.Width
            End If
            If dgvExpVar.ColumnCount = 7 And dgvExpVar.Size.Width > 0 Then
                MainOptions.ColWidthExpVar_Categ = dgvExpVar.Columns(1).Width / dgvExpVar.Size.Width
                MainOptions.ColWidthExpVar_SubCateg = dgvExpVar.Columns(2).Width / dgvExpVar.Size.Width
                MainOptions.ColWidthExpVar_Remarks = dgvExpVar.Columns(3).Width / dgvExpVar.Size.Width
                MainOptions.ColWidthExpVar_Date = dgvExpVar.Columns(4).Width / dgvExpVar.Size.Width
                MainOptions.ColWidthExpVar_Amount = dgvExpVar.Columns(5).Width / dgvExpVar.Size.Width
                MainOptions.ColWidthExpVar_Curr = dgvExpVar.Columns(6).Width / dgvExpVar.Size.Width
            End If
            ' The reward-points widths are only captured while the table has four tabs and the
            ' grid has exactly three columns. Here columns 0 to 2 are all stored.
            If tabTableMain.TabCount = 4 And dgvRewPoints.Size.Width > 0 Then
                If dgvRewPoints.ColumnCount = 3 Then
                    MainOptions.ColWidthRewName = dgvRewPoints.Columns(0).Width / dgvRewPoints.Size.Width
                    MainOptions.ColWidthRewBalance = dgvRewPoints.Columns(1).Width / dgvRewPoints.Size.Width
                    MainOptions.ColWidthRewLink = dgvRewPoints.Columns(2).Width / dgvRewPoints.Size.Width
                End If
            End If
        End If

        '---Oberer Bereich---
        tabMenuMain.Left = sngHSpace
        ' The menu strip spans the client width minus a 12 px margin on each side. For example, a
        ' 1000 px client width gives 976 px.
        tabMenuMain.Width = Me.ClientSize.Width - sngHSpace - sngVSpace
        btnInfo.Left = tabMenuHelp.Width - 55
        ' The search controls are right-aligned inside the home tab. The search box sits left of
        ' the Next button when that button is visible, otherwise it takes the button's place at
        ' the right edge.
        btnSearchNext.Left = tabMenuHome.Right - btnSearchNext.Width - sngVSpace
        If btnSearchNext.Visible Then
            txtSearch.Left = btnSearchNext.Left - txtSearch.Width - sngVSpace
        Else
            txtSearch.Left = tabMenuHome.Right - txtSearch.Width - sngVSpace
        End If

        '---Mittlerer Bereich---
        'TableMain positionieren und Größe anpassen:
        tabTableMain.Width = Me.ClientSize.Width - tabTableMain.Left - sngVSpace
        ' The main table fills the rest of the client area from its fixed top-left corner, with a
        ' 12 px gap to the right and bottom edges.
        tabTableMain.Height = Me.ClientSize.Height - tabTableMain.Top - sngVSpace2

        '---Eigenen Inhalte innerhalb des mittleren Bereich anpassen---
        'Tab Income (Einnahmen):
        dgvIncome.Left = sngTabHSpace
        dgvIncome.Width = tabIncome.ClientSize.Width - sngTabHSpace - sngTabHSpace2
        ' The grid leaves 80 px at the bottom of the tab for the summary label and the row of
        ' totals and buttons placed beneath it.
        dgvIncome.Height = tabIncome.ClientSize.Height - 80
        lblTabIncSummary.Top = dgvIncome.Bottom + sngTabVSpace
        lblTabIncSummary.Width = dgvIncome.Width
        lblTabIncTotal.Top = lblTabIncSummary.Bottom + sngTabVSpace
        lblTabIncAmount.Top = lblTabIncTotal.Top
        lblTabIncCurr.Top = lblTabIncTotal.Top
        ' The total row is chained from right to left, so each label's Left depends on the one set
        ' just before it. For example, a grid right edge of 700 and a 40 px currency label put the
        ' label at 660, and an 80 px amount label then sits at 580.
        lblTabIncCurr.Left = dgvIncome.Right - lblTabIncCurr.Width
        lblTabIncAmount.Left = lblTabIncCurr.Left - lblTabIncAmount.Width
        lblTabIncTotal.Left = lblTabIncAmount.Left - lblTabIncTotal.Width
        ' The edit button shares the vertical position of the total row. The delete button copies
        ' its Top so both stay on one line.
        btnIncEdit.Top = lblTabIncSummary.Bottom + sngTabVSpace
        btnIncDelete.Top = btnIncEdit.Top


        'Tab ExpFix (Fixe Ausgaben)
        dgvExpFix.Left = sngTabHSpace
        ' Same layout as the income tab, applied to the fixed-expenses grid and its labels.
        dgvExpFix.Width = tabExpFix.ClientSize.Width - sngTabHSpace - sngTabHSpace2
        dgvExpFix.Height = tabExpFix.ClientSize.Height - 80
        lblTabExpFixSummary.Top = dgvExpFix.Bottom + sngTabVSpace
        lblTabExpFixSummary.Width = dgvExpFix.Width
        lblTabExpFixTotal.Top = lblTabExpFixSummary.Bottom + sngTabVSpace
        lblTabExpFixAmount.Top = lblTabExpFixTotal.Top
        lblTabExpFixCurr.Top = lblTabExpFixTotal.Top
        lblTabExpFixCurr.Left = dgvExpFix.Right - lblTabExpFixCurr.Width
        lblTabExpFixAmount.Left = lblTabExpFixCurr.Left - lblTabExpFixAmount.Width
        lblTabExpFixTotal.Left = lblTabExpFixAmount.Left - lblTabExpFixTotal.Width
        btnExpFixEdit.Top = lblTabExpFixSummary.Bottom + sngTabVSpace
        btnExpFixDelete.Top = btnExpFixEdit.Top

        'Tab ErpVar (Variable Ausgaben)
        dgvExpVar.Left = sngTabHSpace
        ' Same layout again for the variable-expenses grid.
        dgvExpVar.Width = tabExpVar.ClientSize.Width - sngTabHSpace - sngTabHSpace2
        dgvExpVar.Height = tabExpVar.ClientSize.Height - 80
        lblTabExpVarSummary.Top = dgvExpVar.Bottom + sngTabVSpace
        lblTabExpVarSummary.Width = dgvExpVar.Width
        lblTabExpVarTotal.Top = lblTabExpVarSummary.Bottom + sngTabVSpace
        lblTabExpVarAmount.Top = lblTabExpVarTotal.Top
        lblTabExpVarCurr.Top = lblTabExpVarTotal.Top
        lblTabExpVarCurr.Left = dgvExpVar.Right - lblTabExpVarCurr.Width
        lblTabExpVarAmount.Left = lblTabExpVarCurr.Left - lblTabExpVarAmount.Width
        lblTabExpVarTotal.Left = lblTabExpVarAmount.Left - lblTabExpVarTotal.Width
        btnExpVarEdit.Top = lblTabExpVarSummary.Bottom + sngTabVSpace
        btnExpVarDelete.Top = btnExpVarEdit.Top

        'Tab dgvRewPoints (Punktekonten)
        dgvRewPoints.Left = sngTabHSpace
        dgvRewPoints.Width = tabRewPoints.ClientSize.Width - sngTabHSpace - sngTabHSpace2
        ' This tab has no summary label, so the grid only reserves 60 px for the balance row below
        ' it.
        dgvRewPoints.Height = tabRewPoints.ClientSize.Height - 60

        ' The update button is right-aligned under the grid. The balance box and its label are
        ' then chained to its left.
        btnRewUpdate.Left = dgvRewPoints.Right - btnRewUpdate.Width
        btnRewUpdate.Top = dgvRewPoints.Bottom + sngTabVSpace
        ' Centres the balance box vertically on the button. For example, a button at top 400 with
        ' height 30 and a 20 px box give 400 + 15 - 10 = 405.
        txtRewBalance.Top = btnRewUpdate.Top + btnRewUpdate.Height / 2 - txtRewBalance.Height / 2
        txtRewBalance.Left = btnRewUpdate.Left - txtRewBalance.Width - 10

        lblRewBalance.Top = txtRewBalance.Top
        lblRewBalance.Left = txtRewBalance.Left - lblRewBalance.Width

        '---Neuer Eintrag---
        If MainOptions.Remarks Then
            txtNewItemRemarks.Visible = True

            ' With remarks enabled, the remarks box is shown and the amount field moves to fixed
            ' coordinates beside the category column.
            txtNewItemAmount.Left = cmbCategory.Left
            txtNewItemAmount.Top = 201
            txtNewItemAmount.Width = 66
            lblNewItemCurr.Left = 78
        Else
            txtNewItemRemarks.Visible = False

            ' Without remarks, the amount field takes the free space on the sub-category row. It
            ' borrows the add button's left edge and the summary amount's width so that it lines
            ' up with the summary block.
            txtNewItemAmount.Left = btnAddIncExp.Left
            txtNewItemAmount.Top = cmbSubCategory.Top
            txtNewItemAmount.Width = lblSumIncAmount.Width
            lblNewItemCurr.Left = lblSumIncCurr.Left
        End If
        ' The currency label is centred vertically on the amount field, whichever of the two
        ' positions that field took.
        lblNewItemCurr.Top = txtNewItemAmount.Top + txtNewItemAmount.Height / 2 - lblNewItemCurr.Height / 2

        '---Unterer Bereich---
        grpSummary.Top = tabTableMain.Bottom - grpSummary.Height
        ' The summary group is bottom-aligned with the table. It is hidden when the form height is
        ' below 660 - 12 = 648 px, so for example a 640 px form shows no summary.
        If Me.Height >= 660 - sngVSpace2 Then
            grpSummary.Visible = True
        Else
            grpSummary.Visible = False
        End If

        ' These calls run last, after all grid widths and label positions are final, so the
        ' columns and summary texts are applied to the new sizes.
        Set_ColumnWidth()
        Show_Summary(dgvIncome, lblTabIncSummary)
        Show_Summary(dgvExpFix, lblTabExpFixSummary)
        Show_Summary(dgvExpVar, lblTabExpVarSummary)

    End Sub

End Class
