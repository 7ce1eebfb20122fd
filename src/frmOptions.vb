''' <summary>
''' Edits the application's options in a tabbed dialog: general settings and password, income and
''' expense categories with their subcategories, the default currency, and reward point accounts.
''' frmOptions_Load copies the shared options, the three category arrays and the reward table into
''' working copies, and the control handlers change only those copies. btnOK_Click checks the
''' password and the fixed exchange rate, and only when both checks pass does it copy everything
''' back and close; Cancel just closes. Categories are arrays of Categ, each with a SubCateg list
''' that ends in a "break" marker and a DefVal array of the same length. The index in each list box
''' maps directly to an array index or a table row.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' Working copies. All edits in the dialog go to these, and btnOK_Click copies them back.
    ''' </summary>
    Dim ttpButtons() As ToolTip
    ''' <summary>
    ''' Holds the option values being edited. The option handlers write their control state here,
    ''' and btnOK_Click compares it with MainOptions before copying it back.
    ''' </summary>
    Dim TempOptions As Opt
    ''' <summary>
    ''' Income categories under edit; the list boxes use this array while rdbCategInc is checked.
    ''' Each element's SubCateg ends with "break", and its DefVal array has the same length, index
    ''' for index.
    ''' </summary>
    Dim TempCategInc() As Categ
    ''' <summary>
    ''' Fixed-expense categories under edit, used while rdbCategExpFix is checked.
    ''' </summary>
    Dim TempCategExpFix() As Categ
    ''' <summary>
    ''' Variable-expense categories under edit, used while rdbCategExpVar is checked.
    ''' </summary>
    Dim TempCategExpVar() As Categ
    ''' <summary>
    ''' Reward point accounts under edit. Row i is shown as item i of lstRewAccounts, and the reward
    ''' handlers use the list's SelectedIndex directly as a row index. For that reason
    ''' Show_RewardPointAccounts must rebuild the list after any row is added or removed.
    ''' </summary>
    Dim TempTableRewPoints As DataTable
    ''' <summary>
    ''' Backing field of DefColumnWidth. It starts False, and within this form only
    ''' btnGenColWidthReset_Click sets it.
    ''' </summary>
    Dim _DefColumnWidth As Boolean

    ''' <summary>
    ''' Set to True by btnGenColWidthReset_Click and read by the opener after the dialog closes.
    ''' </summary>
    Public Property DefColumnWidth As Boolean
        Get
            Return _DefColumnWidth
        End Get
        Set(value As Boolean)
            _DefColumnWidth = value
        End Set
    End Property


#Region "Form Load, Ok, Cancel Buttons, Sprach- & MenuOptions"

    ''' <summary>
    ''' Fills the dialog from the shared data, and the order of steps matters. The language items
    ''' must exist before a language is selected. The working copies must be filled before any
    ''' control is set, because setting controls fires handlers that write into TempOptions. On the
    ''' Currency tab the fixed-rate box is filled last.
    ''' </summary>
    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Sprach-Optionen abrufen
        SetLanguageOptions()

        'Kopie erstellen und Optionen, Kategorien und Reward Point Accounts in temporäre Variablen schreiben
        Swap_Options(TempOptions, MainOptions)
        ' Swap_Categ and Swap_Options take the target first and the source second, so these lines
        ' fill the Temp copies from the shared data. btnOK_Click makes the same calls with the
        ' arguments reversed.
        Swap_Categ(TempCategInc, CategInc)
        Swap_Categ(TempCategExpFix, CategExpFix)
        Swap_Categ(TempCategExpVar, CategExpVar)

        'Reiter "Allgemein": Einstellungen ausgrauen, Einstellungen laden

        'Sprache
        If cmbGenLanguage.Items.Count > 0 Then
            ' Index 0 is "Deutsch" and index 1 is "English", matching the order SetLanguageOptions
            ' adds them. Any other stored language shows as English.
            If TempOptions.Language = "Deutsch" Then
                ' Either assignment changes the index from -1, because SetLanguageOptions cleared
                ' and refilled the items. So cmbGenLanguage_SelectedIndexChanged runs and rewrites
                ' TempOptions.Language. A stored value other than "Deutsch" therefore becomes
                ' "English" and is saved that way if OK is pressed.
                cmbGenLanguage.SelectedIndex = 0
            Else
                cmbGenLanguage.SelectedIndex = 1
            End If
        End If

        'Einstellungen der Checkboxen
        chkGenRemarks.Checked = TempOptions.Remarks
        ' Setting Checked fires a box's CheckedChanged handler only when the value actually
        ' changes. Those handlers write the same value back into TempOptions, so the working copy
        ' is unaffected either way.
        chkGenSaveColWidth.Checked = TempOptions.SaveColWidth
        chkGenSaveDefaultValues.Checked = TempOptions.SaveDefaultIncExp

        'Überträge
        chkGenCarryOverInc.Checked = TempOptions.CarryOverInc
        chkGenCarryOverExpFix.Checked = TempOptions.CarryOverExpFix

        'Passwort
        chkGenPassWord.Checked = TempOptions.PasswordActive
        ' Filled even when protection is off. In that case btnOK_Click discards the text, because
        ' an unchecked box always stores an empty password.
        txtGenPassWord.Text = TempOptions.Password
        ' Must come after setting txtGenPassWord.Text: that triggers txtGenPassWord_TextChanged,
        ' which clears the confirmation box. With both boxes equal, OK accepts an unchanged
        ' password without asking for it again.
        txtGenPassWordConf.Text = TempOptions.Password
        ' Setting the password text made the confirmation box visible for a non-empty password. It
        ' is hidden again, so the user only sees it after typing a new password.
        txtGenPassWordConf.Visible = False
        lblGenPassWordConf.Visible = False
        ' Starts masked. If this changes the box, its handler sets both PasswordChar values to
        ' "*".
        chkGenShowCharPassWord.Checked = False
        ' Showing characters is offered only while protection is active.
        ' chkGenPassWord_CheckedChanged keeps the same rule when the box is toggled later.
        If TempOptions.PasswordActive Then
            chkGenShowCharPassWord.Enabled = True
        Else
            chkGenShowCharPassWord.Enabled = False
        End If     


        'Reiter "Kategorien": Einstellungen ausgrauen, Einstellungen laden
        rdbCategInc.Checked = True
        ' Checking rdbCategInc may already have run its handler, which makes the same two calls.
        ' Calling them here covers the case where the button was already checked and no event
        ' fired. Show_Categ also selects the first income category.
        Show_Categ()
        Show_SubCateg(TempCategInc)


        'Reiter "Währung": Einstellungen ausgrauen, Einstellungen laden
        cmbCurrCurrency.Items.Clear()
        ' Currencies may be Nothing. Then the combo stays empty, no currency is selected and no
        ' rate text is built.
        If Not IsNothing(Currencies) Then
            For i As Integer = 0 To UBound(Currencies)
                ' Items are added in the order of Currencies, so each combo index is also an index
                ' into that array. cmbCurrCurrency_SelectedIndexChanged and btnOK_Click both rely
                ' on this.
                cmbCurrCurrency.Items.Add(Currencies(i).Name)
            Next
            ' Selecting an item runs cmbCurrCurrency_SelectedIndexChanged, which fills the rate
            ' labels.
            cmbCurrCurrency.SelectedItem = MainOptions.DefCurr.Name
        End If
        ' Each radio assignment can fire the CheckedChanged handlers. They store CurrentExchRate
        ' and refresh the currency controls through cmbCurrCurrency_SelectedIndexChanged.
        If TempOptions.CurrentExchRate = True Then
            rdbCurrUseCurrExchRate.Checked = True
            rdbCurrUseFixExchRate.Checked = False
        Else
            rdbCurrUseCurrExchRate.Checked = False
            rdbCurrUseFixExchRate.Checked = True
        End If

        ' Set after the currency and rate radio buttons, because their handlers overwrite this box
        ' with the current rate. This shows the stored factor of the default currency instead.
        txtCurFixExchRate.Text = Format(MainOptions.DefCurr.Factor, "0.0000")
        ' Names the base currency to the right of the fixed-rate box. The left side, "1 X", is
        ' written by cmbCurrCurrency_SelectedIndexChanged.
        lblCurFixExchRateCurr.Text = MainOptions.BaseCurr.Name


        'Reiter "Reward Points": Einstellungen ausgrauen, Einstellungen laden
        chkRewShowRewPointAcc.Checked = TempOptions.ShowRewardPoints
        ' Pairs with the call in btnOK_Click, which passes the two tables in the reverse order
        ' with the name "RewardPoints". All reward edits in between go to TempTableRewPoints.
        Swap_Table(TableRewPoints, TempTableRewPoints, "TempRewardPoints")
        Show_RewardPointAccounts()
        ' Cleared for the case of an empty table. Otherwise, selecting row 0 below fires
        ' lstRewAccounts_SelectedIndexChanged, which fills the link, remarks and date labels.
        lblRewDate.Text = ""
        If lstRewAccounts.Items.Count > 0 Then
            lstRewAccounts.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Checks and commits the dialog. Column widths are reset first if the remarks setting changed.
    ''' Then the password and the currency are checked, and either check can end the method early
    ''' with the dialog still open. Only when both pass are the working copies copied back and the
    ''' form closed.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim IsGrad As MsgBoxResult

        'Wenn die Anzahl der Spalten sich geändert hat, Default-Spaltenbreite setzen
        If TempOptions.Remarks <> MainOptions.Remarks Then
            ' A change to the remarks setting changes the column set. Define_DefColumnWidth
            ' receives the new setting first, then all widths are reset to the DefWidth values.
            Define_DefColumnWidth(TempOptions.Remarks)
            ' Called directly, so it also sets DefColumnWidth. The opener is told that widths were
            ' reset even though the user never clicked Reset.
            btnGenColWidthReset_Click(sender, e)
        End If

        ' Passwortschutz überprüfen
        If chkGenPassWord.Checked Then
            ' A checked box with an empty password switches protection off rather than storing an
            ' empty password.
            If txtGenPassWord.Text = "" Then
                ' Example: with the box checked and the text empty, the result is PasswordActive
                ' False and Password "". That is the same as leaving the box unchecked.
                TempOptions.PasswordActive = False
                TempOptions.Password = ""
            Else
                ' This is always True in this branch, because the outer If has already tested
                ' chkGenPassWord.Checked.
                TempOptions.PasswordActive = chkGenPassWord.Checked
                ' On mismatch the dialog stays open: the confirmation box is emptied, the General
                ' tab is shown, and nothing is written back.
                If txtGenPassWord.Text <> txtGenPassWordConf.Text Then
                    ' The message follows MainOptions.Language, the language stored before the
                    ' dialog opened, not the one picked in the combo.
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            MsgBox("Es ist ein Fehler aufgetreten. Bitte überprüfen Sie das Passwort!", MsgBoxStyle.OkOnly, MsgTitle)
                        Case "English"
                            MsgBox("An error was detected. Please re-enter the password!", MsgBoxStyle.OkOnly, MsgTitle)
                        Case "Espanol"
                            MsgBox("Se detectó un error. Favor re-introducir la contraseña!", MsgBoxStyle.OkOnly, MsgTitle)
                        Case Else
                            MsgBox("An error was detected. Please re-enter the password!", MsgBoxStyle.OkOnly, MsgTitle)
                    End Select
                    txtGenPassWord.Focus()
                    txtGenPassWord.SelectAll()
                    txtGenPassWordConf.Text = ""
                    ' TabPages("tabGeneral") looks the page up by its control name, so renaming
                    ' that tab page would make this lookup miss.
                    tabOptions.SelectedTab = tabOptions.TabPages("tabGeneral")
                    Exit Sub
                Else
                    TempOptions.Password = txtGenPassWord.Text
                End If
            End If
        Else
            ' Unchecking protection discards the password as well.
            TempOptions.PasswordActive = False
            TempOptions.Password = ""
        End If

        'Währung überprüfen und ggf. Meldung anzeigen
        If Not IsNothing(Currencies) AndAlso cmbCurrCurrency.SelectedIndex > -1 AndAlso cmbCurrCurrency.SelectedIndex <= UBound(Currencies) Then
            ' Only TempOptions changes here, so the Exit Sub below still leaves
            ' MainOptions.DefCurr as it was.
            TempOptions.DefCurr.Name = CStr(cmbCurrCurrency.SelectedItem)
            ' The book's base currency always gets factor 1, whatever rate mode is chosen.
            If TempOptions.DefCurr.Name = MainOptions.BaseCurr.Name Then
                ' The fixed-rate box is not read in this case, whatever it holds.
                TempOptions.DefCurr.Factor = 1
                TempOptions.DefCurr.CurrencyDate = Today
            Else
                ' CurrentExchRate was kept up to date by the two rate radio handlers. In
                ' current-rate mode the factor and its date come from the Currencies entry at the
                ' combo's index.
                If TempOptions.CurrentExchRate Then
                    TempOptions.DefCurr.Factor = Currencies(cmbCurrCurrency.SelectedIndex).Factor
                    TempOptions.DefCurr.CurrencyDate = Currencies(cmbCurrCurrency.SelectedIndex).CurrencyDate
                Else
                    If IsNumeric(txtCurFixExchRate.Text) Then
                        ' CSng reads the text in the current culture, so the decimal separator
                        ' must match the one Format wrote. Example: 1,2345 with German settings.
                        TempOptions.DefCurr.Factor = CSng(txtCurFixExchRate.Text)
                        ' A fixed rate is stamped with today's date, not with the date of any
                        ' downloaded rate.
                        TempOptions.DefCurr.CurrencyDate = Today
                    Else
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                IsGrad = MsgBox("Bitte geben Sie einen Wert für den Umrechnungsfaktor der Wӓhrung ein!", MsgBoxStyle.OkOnly, MsgTitle)
                            Case "English"
                                IsGrad = MsgBox("Please enter a value for the exchange rate of the currency!", MsgBoxStyle.OkOnly, MsgTitle)
                            Case Else
                                IsGrad = MsgBox("Please enter a value for the exchange rate of the currency!", MsgBoxStyle.OkOnly, MsgTitle)
                        End Select
                        ' Tab index 2 is the Currency page, following the order the tabs are added
                        ' to tabOptions.
                        Me.tabOptions.SelectTab(2)
                        ' Focus goes to the rate box so the user can type a number. The working
                        ' copies have not been written back yet.
                        txtCurFixExchRate.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        'Einstellungen, Kategorien und Reward Point Accounts wieder zurückschreiben
        Swap_Options(MainOptions, TempOptions)
        Swap_Categ(CategInc, TempCategInc)
        Swap_Categ(CategExpFix, TempCategExpFix)
        Swap_Categ(CategExpVar, TempCategExpVar)
        Swap_Table(TempTableRewPoints, TableRewPoints, "RewardPoints")

        ' DefColumnWidth can still be read by the opener after the form has closed.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without copying anything back, so option, category and reward edits are lost.
    ''' However, the carry-over column widths reset by btnGenColWidthReset_Click were written
    ''' straight into MainOptions and stay reset. DefColumnWidth also stays True.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        'Dialog ohne speichern der Einstellungen verlassen
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs when frmOptions_Load sets the index and on each user change. Only TempOptions.Language
    ''' changes, so the open dialog keeps its current captions.
    ''' </summary>
    Private Sub cmbGenLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGenLanguage.SelectedIndexChanged

        If cmbGenLanguage.Items.Count > 0 Then
            ' Relies on the same item order as SetLanguageOptions: index 0 is Deutsch and anything
            ' else is English.
            If cmbGenLanguage.SelectedIndex = 0 Then
                TempOptions.Language = "Deutsch"
            Else
                TempOptions.Language = "English"
            End If
        End If

    End Sub

#End Region

#Region "Allgmein"

    ''' <summary>
    ''' btnOK_Click compares this value with MainOptions.Remarks to decide whether column widths
    ''' must be reset.
    ''' </summary>
    Private Sub chkGenRemarks_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenRemarks.CheckedChanged

        TempOptions.Remarks = chkGenRemarks.Checked

    End Sub

    Private Sub chkGenSaveColWidth_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenSaveColWidth.CheckedChanged

        TempOptions.SaveColWidth = chkGenSaveColWidth.Checked

    End Sub

    ''' <summary>
    ''' Resets the column widths to the DefWidth constants. It runs from the Reset button and from
    ''' btnOK_Click when the remarks setting changed. The list widths below go into TempOptions, so
    ''' they take effect only if OK succeeds.
    ''' </summary>
    Private Sub btnGenColWidthReset_Click(sender As Object, e As EventArgs) Handles btnGenColWidthReset.Click

        'Defaultwerte einsetzen
        TempOptions.ColWidthInc_Categ = DefWidthColCateg
        TempOptions.ColWidthInc_SubCateg = DefWidthColSubCateg
        TempOptions.ColWidthInc_Remarks = DefWidthColRemarks
        TempOptions.ColWidthInc_Date = DefWidthColDate
        TempOptions.ColWidthInc_Amount = DefWidthColAmount
        TempOptions.ColWidthInc_Curr = DefWidthColCurr
        TempOptions.ColWidthExpFix_Categ = DefWidthColCateg
        TempOptions.ColWidthExpFix_SubCateg = DefWidthColSubCateg
        TempOptions.ColWidthExpFix_Remarks = DefWidthColRemarks
        TempOptions.ColWidthExpFix_Date = DefWidthColDate
        TempOptions.ColWidthExpFix_Amount = DefWidthColAmount
        TempOptions.ColWidthExpFix_Curr = DefWidthColCurr
        TempOptions.ColWidthExpVar_Categ = DefWidthColCateg
        TempOptions.ColWidthExpVar_SubCateg = DefWidthColSubCateg
        TempOptions.ColWidthExpVar_Remarks = DefWidthColRemarks
        TempOptions.ColWidthExpVar_Date = DefWidthColDate
        TempOptions.ColWidthExpVar_Amount = DefWidthColAmount
        TempOptions.ColWidthExpVar_Curr = DefWidthColCurr
        TempOptions.ColWidthRewName = DefWidthColRewName
        TempOptions.ColWidthRewBalance = DefWidthColRewBalance
        TempOptions.ColWidthRewLink = DefWidthColRewLink

        ' CarryOver-Spaltenbreite zurücksetzen
        MainOptions.ColWidthIncCO_Categ = DefWidthColCategCO
        MainOptions.ColWidthIncCO_SubCateg = DefWidthColSubCategCO
        MainOptions.ColWidthIncCO_Remarks = DefWidthColRemarksCO
        MainOptions.ColWidthIncCO_Date = DefWidthColDateCO
        MainOptions.ColWidthIncCO_Amount = DefWidthColAmountCO
        MainOptions.ColWidthIncCO_Curr = DefWidthColCurrCO
        MainOptions.ColWidthIncCO_Interv = DefWidthColIntervCO

        MainOptions.ColWidthExpFixCO_Categ = DefWidthColCategCO
        MainOptions.ColWidthExpFixCO_SubCateg = DefWidthColSubCategCO
        MainOptions.ColWidthExpFixCO_Remarks = DefWidthColRemarksCO
        MainOptions.ColWidthExpFixCO_Date = DefWidthColDateCO
        MainOptions.ColWidthExpFixCO_Amount = DefWidthColAmountCO
        MainOptions.ColWidthExpFixCO_Curr = DefWidthColCurrCO
        MainOptions.ColWidthExpFixCO_Interv = DefWidthColIntervCO

        ' Tells whoever opened the dialog that the column widths were reset to defaults.
        DefColumnWidth = True

    End Sub

    Private Sub chkGenSaveDefaultValues_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenSaveDefaultValues.CheckedChanged

        TempOptions.SaveDefaultIncExp = chkGenSaveDefaultValues.Checked

    End Sub

    Private Sub chkGenCarryOverInc_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenCarryOverInc.CheckedChanged

        TempOptions.CarryOverInc = chkGenCarryOverInc.Checked

    End Sub

    Private Sub chkGenCarryOverExpFix_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenCarryOverExpFix.CheckedChanged

        TempOptions.CarryOverExpFix = chkGenCarryOverExpFix.Checked

    End Sub

    Private Sub btnGenManageCarryOver_Click(sender As Object, e As EventArgs) Handles btnGenManageCarryOver.Click

        'Dialog Überträge verwalten anzeigen
        Dim dlgCarryOverManage As New frmCarryOverManage
        ' Runs modally; this form's temporary copies are not passed to it.
        dlgCarryOverManage.ShowDialog()

    End Sub

    ''' <summary>
    ''' Unchecking clears and hides both password boxes, so a password typed earlier is gone if the
    ''' box is checked again. Checking only enables entry; the confirmation box appears once text is
    ''' typed.
    ''' </summary>
    Private Sub chkGenPassWord_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenPassWord.CheckedChanged

        ' PasswordActive follows the box at once. btnOK_Click still recomputes it from the box and
        ' the text before saving.
        TempOptions.PasswordActive = chkGenPassWord.Checked
        If chkGenPassWord.Checked Then
            txtGenPassWord.Enabled = True
            chkGenShowCharPassWord.Enabled = True
        Else
            ' Emptying the password also fires txtGenPassWord_TextChanged, which hides the
            ' confirmation box as well.
            txtGenPassWord.Text = ""
            txtGenPassWord.Enabled = False
            txtGenPassWordConf.Text = ""
            txtGenPassWordConf.Visible = False
            lblGenPassWordConf.Visible = False
            chkGenShowCharPassWord.Enabled = False
        End If

    End Sub

    Private Sub txtGenPassWord_TextChanged(sender As Object, e As EventArgs) Handles txtGenPassWord.TextChanged

        ' Any change to the password invalidates the confirmation, so the user has to retype it.
        ' The confirmation box is shown only while a password is entered.
        txtGenPassWordConf.Text = ""
        If txtGenPassWord.Text <> "" Then
            lblGenPassWordConf.Visible = True
            txtGenPassWordConf.Visible = True
        Else
            lblGenPassWordConf.Visible = False
            txtGenPassWordConf.Visible = False
        End If

    End Sub

    Private Sub txtGenPassWord_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGenPassWord.KeyPress

        ' Enter (Chr(13)) jumps to the confirmation box only when there is a password, since that
        ' box is hidden otherwise.
        If e.KeyChar = Chr(13) And txtGenPassWord.Text <> "" Then
            txtGenPassWordConf.Focus()
            txtGenPassWordConf.SelectAll()
        End If

    End Sub

    Private Sub chkGenShowCharPassWord_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenShowCharPassWord.CheckedChanged

        If chkGenShowCharPassWord.Checked Then
            ' A PasswordChar of Nothing (Char 0) shows the text in plain; "*"c masks it again.
            txtGenPassWord.PasswordChar = Nothing
            txtGenPassWordConf.PasswordChar = Nothing
        Else
            txtGenPassWord.PasswordChar = "*"c
            txtGenPassWordConf.PasswordChar = "*"c
        End If

    End Sub

#End Region

#Region "Kategorien"

    ''' <summary>
    ''' Each category radio handler runs both when its button is checked and when it is unchecked.
    ''' Show_Categ lists the array of whichever button is checked at that moment.
    ''' </summary>
    Private Sub rdbCategInc_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCategInc.CheckedChanged

        Show_Categ()
        Show_SubCateg(TempCategInc)

    End Sub

    Private Sub rdbCategExpFix_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCategExpFix.CheckedChanged

        Show_Categ()
        Show_SubCateg(TempCategExpFix)

    End Sub

    Private Sub rdbCategExpVar_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCategExpVar.CheckedChanged

        Show_Categ()
        Show_SubCateg(TempCategExpVar)

    End Sub

    ''' <summary>
    ''' Also fired when Show_Categ, AddCateg, Delete_Categ or a move sets the selection, which keeps
    ''' the subcategory list in step with the selected category. A cleared selection (-1) leaves the
    ''' subcategory list as it is.
    ''' </summary>
    Private Sub lstCateg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCateg.SelectedIndexChanged

        If lstCateg.SelectedIndex > -1 Then
            If rdbCategInc.Checked Then
                Show_SubCateg(TempCategInc)
            ElseIf rdbCategExpFix.Checked Then
                Show_SubCateg(TempCategExpFix)
            ElseIf rdbCategExpVar.Checked Then
                Show_SubCateg(TempCategExpVar)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a category opens the same rename dialog as the edit button.
    ''' </summary>
    Private Sub lstCateg_DoubleClick(sender As Object, e As EventArgs) Handles lstCateg.DoubleClick

        If lstCateg.SelectedIndex > -1 Then btnCategEdit_Click(sender, e)

    End Sub

    Private Sub lstCateg_Click(sender As Object, e As EventArgs) Handles lstCateg.Click

        ' Clearing the subcategory selection makes the up, down and sort buttons act on categories
        ' again. Those buttons work on subcategories only while lstSubCateg has a selection.
        lstSubCateg.SelectedIndex = -1
        If rdbCategInc.Checked Then
            Show_SubCateg(TempCategInc)
        ElseIf rdbCategExpFix.Checked Then
            Show_SubCateg(TempCategExpFix)
        ElseIf rdbCategExpVar.Checked Then
            Show_SubCateg(TempCategExpVar)
        End If

    End Sub

    ''' <summary>
    ''' Renames the selected category. The dialog is filled with the current name; after it closes,
    ''' its ItemName is passed to Edit_Categ for the array of the checked type.
    ''' </summary>
    Private Sub btnCategEdit_Click(sender As Object, e As EventArgs) Handles btnCategEdit.Click

        Dim dlgEditCateg As New frmEditSingleItem

        ' Without a selected category the dialog is not shown at all.
        If lstCateg.SelectedIndex > -1 Then
            dlgEditCateg.NewItem = False
            dlgEditCateg.ItemName = CStr(lstCateg.SelectedItem)
            ' ShowDialog blocks until the dialog closes, so ItemName below holds whatever the
            ' dialog left in it.
            dlgEditCateg.ShowDialog()
            If rdbCategInc.Checked Then
                Edit_Categ(TempCategInc, dlgEditCateg.ItemName)
            ElseIf rdbCategExpFix.Checked Then
                Edit_Categ(TempCategExpFix, dlgEditCateg.ItemName)
            ElseIf rdbCategExpVar.Checked Then
                Edit_Categ(TempCategExpVar, dlgEditCateg.ItemName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' There is no selection test here. Delete_Categ checks both the selection and the array
    ''' itself.
    ''' </summary>
    Private Sub btnCategDel_Click(sender As Object, e As EventArgs) Handles btnCategDel.Click

        If rdbCategInc.Checked Then
            Delete_Categ(TempCategInc)
        ElseIf rdbCategExpFix.Checked Then
            Delete_Categ(TempCategExpFix)
        ElseIf rdbCategExpVar.Checked Then
            Delete_Categ(TempCategExpVar)
        End If

    End Sub

    Private Sub btnCategNew_Click(sender As Object, e As EventArgs) Handles btnCategNew.Click

        Dim dlgNewCateg As New frmEditSingleItem

        dlgNewCateg.NewItem = True
        ' Opened empty. After it closes, a non-empty name goes to AddCateg for the checked type,
        ' which appends the category and selects it.
        dlgNewCateg.ShowDialog()
        ' An empty name from the dialog means no category is added.
        If dlgNewCateg.ItemName <> "" Then
            If rdbCategInc.Checked Then
                AddCateg(TempCategInc, dlgNewCateg.ItemName)
            ElseIf rdbCategExpFix.Checked Then
                AddCateg(TempCategExpFix, dlgNewCateg.ItemName)
            ElseIf rdbCategExpVar.Checked Then
                AddCateg(TempCategExpVar, dlgNewCateg.ItemName)
            End If
        End If

    End Sub

    Private Sub lstSubCateg_DoubleClick(sender As Object, e As EventArgs) Handles lstSubCateg.DoubleClick

        ' And evaluates both sides. Both a category and a subcategory must be selected before the
        ' edit dialog opens.
        If lstCateg.SelectedIndex > -1 And lstSubCateg.SelectedIndex > -1 Then btnSubCategEdit_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Renames the selected subcategory of the selected category. The dialog starts with the
    ''' current name, and Edit_SubCateg writes the returned ItemName at the list index. That index
    ''' equals the SubCateg index because the list shows the entries in array order.
    ''' </summary>
    Private Sub btnSubCategEdit_Click(sender As Object, e As EventArgs) Handles btnSubCategEdit.Click

        Dim dlgEditSubCateg As New frmEditSingleItem

        If lstCateg.SelectedIndex > -1 And lstSubCateg.SelectedIndex > -1 Then
            dlgEditSubCateg.NewItem = False
            dlgEditSubCateg.ItemName = CStr(lstSubCateg.SelectedItem)
            dlgEditSubCateg.ShowDialog()
            If rdbCategInc.Checked Then
                Edit_SubCateg(TempCategInc, dlgEditSubCateg.ItemName)
            ElseIf rdbCategExpFix.Checked Then
                Edit_SubCateg(TempCategExpFix, dlgEditSubCateg.ItemName)
            ElseIf rdbCategExpVar.Checked Then
                Edit_SubCateg(TempCategExpVar, dlgEditSubCateg.ItemName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Delete_SubCateg removes the entry at the list index from the array of the checked category.
    ''' </summary>
    Private Sub btnSubCategDel_Click(sender As Object, e As EventArgs) Handles btnSubCategDel.Click

        If lstSubCateg.SelectedIndex > -1 Then
            If rdbCategInc.Checked Then
                Delete_SubCateg(TempCategInc)
            ElseIf rdbCategExpFix.Checked Then
                Delete_SubCateg(TempCategExpFix)
            ElseIf rdbCategExpVar.Checked Then
                Delete_SubCateg(TempCategExpVar)
            End If
        End If

    End Sub

    Private Sub btnSubCategNew_Click(sender As Object, e As EventArgs) Handles btnSubCategNew.Click

        Dim dlgNewSubCateg As New frmEditSingleItem

        If lstCateg.SelectedIndex > -1 Then
            ' Turns the subcategory controls on before the dialog opens, because a category
            ' holding only "break" has them greyed out. If no name is entered, Show_SubCateg below
            ' restores the greyed state.
            pnlCategConnect.BackgroundImage = My.Resources.connection_categ
            lblCategSubCateg.ForeColor = Color.Black
            lstSubCateg.Enabled = True
            btnSubCategEdit.Enabled = True
            btnSubCategEdit.BackgroundImage = My.Resources.edit
            btnSubCategDel.Enabled = True
            btnSubCategDel.BackgroundImage = My.Resources.delete
            dlgNewSubCateg.NewItem = True
            dlgNewSubCateg.ShowDialog()
            ' AddSubCateg rebuilds the list through Show_SubCateg, which sets the enabled state
            ' again from the data.
            If dlgNewSubCateg.ItemName <> "" Then
                If rdbCategInc.Checked Then
                    AddSubCateg(TempCategInc, dlgNewSubCateg.ItemName)
                ElseIf rdbCategExpFix.Checked Then
                    AddSubCateg(TempCategExpFix, dlgNewSubCateg.ItemName)
                ElseIf rdbCategExpVar.Checked Then
                    AddSubCateg(TempCategExpVar, dlgNewSubCateg.ItemName)
                End If
            Else
                If rdbCategInc.Checked Then
                    Show_SubCateg(TempCategInc)
                ElseIf rdbCategExpFix.Checked Then
                    Show_SubCateg(TempCategExpFix)
                ElseIf rdbCategExpVar.Checked Then
                    Show_SubCateg(TempCategExpVar)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' MoveCateg with "Category" works on lstCateg.SelectedIndex, and with "SubCategory" on
    ''' lstSubCateg.SelectedIndex. True means one place up.
    ''' </summary>
    Private Sub btnCategUp_Click(sender As Object, e As EventArgs) Handles btnCategUp.Click

        ' And evaluates both conditions. A category move needs a category selection and no
        ' subcategory selection.
        If lstCateg.SelectedIndex > -1 And lstSubCateg.SelectedIndex = -1 Then
            If rdbCategInc.Checked Then
                MoveCateg(TempCategInc, "Category", True)
            ElseIf rdbCategExpFix.Checked Then
                MoveCateg(TempCategExpFix, "Category", True)
            ElseIf rdbCategExpVar.Checked Then
                MoveCateg(TempCategExpVar, "Category", True)
            End If
        ElseIf lstSubCateg.SelectedIndex > -1 Then
            If rdbCategInc.Checked Then
                MoveCateg(TempCategInc, "SubCategory", True)
            ElseIf rdbCategExpFix.Checked Then
                MoveCateg(TempCategExpFix, "SubCategory", True)
            ElseIf rdbCategExpVar.Checked Then
                MoveCateg(TempCategExpVar, "SubCategory", True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same selection rules as btnCategUp_Click, but False is passed, so MoveCateg moves the entry
    ''' one place down.
    ''' </summary>
    Private Sub btnCategDown_Click(sender As Object, e As EventArgs) Handles btnCategDown.Click

        If lstCateg.SelectedIndex > -1 And lstSubCateg.SelectedIndex = -1 Then
            If rdbCategInc.Checked Then
                MoveCateg(TempCategInc, "Category", False)
            ElseIf rdbCategExpFix.Checked Then
                MoveCateg(TempCategExpFix, "Category", False)
            ElseIf rdbCategExpVar.Checked Then
                MoveCateg(TempCategExpVar, "Category", False)
            End If
        ElseIf lstSubCateg.SelectedIndex > -1 Then
            If rdbCategInc.Checked Then
                MoveCateg(TempCategInc, "SubCategory", False)
            ElseIf rdbCategExpFix.Checked Then
                MoveCateg(TempCategExpFix, "SubCategory", False)
            ElseIf rdbCategExpVar.Checked Then
                MoveCateg(TempCategExpVar, "SubCategory", False)
            End If
        End If

    End Sub

    Private Sub btnCategSort_Click(sender As Object, e As EventArgs) Handles btnCategSort.Click

        ' Static, so the direction alternates between clicks and is shared by category and
        ' subcategory sorting. The first click passes False. The button image is switched after
        ' each sort.
        Static StopSorting As Boolean

        ' Example: the first click passes False and sorts Z to A, ignoring case; the next click
        ' sorts A to Z. After a category sort both lists are rebuilt from the sorted array.
        If lstCateg.SelectedIndex > -1 And lstSubCateg.SelectedIndex = -1 Then
            If rdbCategInc.Checked Then
                Sort_Categ_Alphabet(StopSorting, "Category", TempCategInc)
                Show_Categ()
                Show_SubCateg(TempCategInc)
            ElseIf rdbCategExpFix.Checked Then
                Sort_Categ_Alphabet(StopSorting, "Category", TempCategExpFix)
                Show_Categ()
                Show_SubCateg(TempCategExpFix)
            ElseIf rdbCategExpVar.Checked Then
                Sort_Categ_Alphabet(StopSorting, "Category", TempCategExpVar)
                Show_Categ()
                Show_SubCateg(TempCategExpVar)
            End If
            ' Selecting row 0 fires lstCateg_SelectedIndexChanged, which shows the first
            ' category's subcategories.
            lstCateg.SelectedIndex = 0
        ElseIf lstSubCateg.SelectedIndex > -1 Then
            If rdbCategInc.Checked Then
                Sort_Categ_Alphabet(StopSorting, "SubCategory", TempCategInc)
                Show_SubCateg(TempCategInc)
            ElseIf rdbCategExpFix.Checked Then
                Sort_Categ_Alphabet(StopSorting, "SubCategory", TempCategExpFix)
                Show_SubCateg(TempCategExpFix)
            ElseIf rdbCategExpVar.Checked Then
                Sort_Categ_Alphabet(StopSorting, "SubCategory", TempCategExpVar)
                Show_SubCateg(TempCategExpVar)
            End If
            ' A subcategory sort keeps the category selection and selects the first subcategory.
            lstSubCateg.SelectedIndex = 0
        End If
        ' The direction flips on every click, even when neither list had a selection and nothing
        ' was sorted.
        If StopSorting Then
            btnCategSort.BackgroundImage = My.Resources.abc_up_22
            StopSorting = False
        Else
            btnCategSort.BackgroundImage = My.Resources.abc_down_22
            StopSorting = True
        End If

    End Sub

#End Region

#Region "Währung"

    ''' <summary>
    ''' Refreshes the Currency tab for the selected currency and the chosen rate mode. The two rate
    ''' radio handlers also call it directly, so the display reflects both settings.
    ''' </summary>
    Private Sub cmbCurrCurrency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCurrCurrency.SelectedIndexChanged

        ' The index is also checked against Currencies, because the combo items were built from
        ' that array in the same order.
        If Not IsNothing(Currencies) AndAlso cmbCurrCurrency.SelectedIndex > -1 AndAlso cmbCurrCurrency.SelectedIndex <= UBound(Currencies) Then
            lblCurrExchRate.Text = ""
            ' For the base currency no rate applies, so all rate controls are greyed out.
            ' Otherwise only the controls of the chosen mode are enabled.
            If cmbCurrCurrency.SelectedItem <> MainOptions.BaseCurr.Name Then
                If rdbCurrUseCurrExchRate.Checked Then
                    lblCurrExchRate.Enabled = True
                    lblCurFixExchRate.Enabled = False
                    txtCurFixExchRate.Enabled = False
                    lblCurFixExchRateCurr.Enabled = False
                Else
                    lblCurrExchRate.Enabled = False
                    lblCurFixExchRate.Enabled = True
                    txtCurFixExchRate.Enabled = True
                    lblCurFixExchRateCurr.Enabled = True
                End If
                ' Builds a text of the form "1 X = 0.9000 Y (Date: ...)". X is the chosen currency
                ' and Y is the base currency. The date follows the current culture.
                lblCurrExchRate.Text = "1 " & cmbCurrCurrency.SelectedItem & " = " & Format(Currencies(cmbCurrCurrency.SelectedIndex).Factor, "0.0000") & " " & MainOptions.BaseCurr.Name
                Select Case MainOptions.Language
                    Case "Deutsch"
                        lblCurrExchRate.Text = lblCurrExchRate.Text & " (Datum: " & Currencies(cmbCurrCurrency.SelectedIndex).CurrencyDate & ")"
                    Case "English"
                        lblCurrExchRate.Text = lblCurrExchRate.Text & " (Date: " & Currencies(cmbCurrCurrency.SelectedIndex).CurrencyDate & ")"
                    Case Else
                        lblCurrExchRate.Text = lblCurrExchRate.Text & " (Date: " & Currencies(cmbCurrCurrency.SelectedIndex).CurrencyDate & ")"
                End Select
            Else
                lblCurrExchRate.Enabled = False
                lblCurFixExchRate.Enabled = False
                txtCurFixExchRate.Enabled = False
                lblCurFixExchRateCurr.Enabled = False
            End If
            ' Written for the base currency as well, even though the fixed-rate controls are
            ' disabled then.
            lblCurFixExchRate.Text = "1 " & cmbCurrCurrency.SelectedItem
            ' Every change of currency or rate mode overwrites the fixed-rate box with the current
            ' rate of the chosen currency. Example: factor 1.23456 is shown as "1.2346".
            txtCurFixExchRate.Text = Format(Currencies(cmbCurrCurrency.SelectedIndex).Factor, "0.0000")
        Else
            ' Reached when Currencies is Nothing or nothing is selected. The rate controls keep
            ' their previous enabled state.
            Select Case MainOptions.Language
                Case "Deutsch"
                    lblCurrExchRate.Text = "Fehler"
                Case "English"
                    lblCurrExchRate.Text = "Error"
                Case "Espanol"
                    lblCurrExchRate.Text = "Error"
                Case Else
                    lblCurrExchRate.Text = "Error"
            End Select
        End If

    End Sub

    Private Sub rdbCurrUseCurrExchRate_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCurrUseCurrExchRate.CheckedChanged

        TempOptions.CurrentExchRate = rdbCurrUseCurrExchRate.Checked
        ' Refreshes the enabled state and the rate text for the new mode.
        cmbCurrCurrency_SelectedIndexChanged(sender, e)

    End Sub

    Private Sub rdbCurrUseFixExchRate_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCurrUseFixExchRate.CheckedChanged

        ' Both radio handlers store the state of the current-rate button. With two radio buttons,
        ' a checked fixed-rate button means CurrentExchRate = False.
        TempOptions.CurrentExchRate = rdbCurrUseCurrExchRate.Checked
        cmbCurrCurrency_SelectedIndexChanged(sender, e)

    End Sub

#End Region

#Region "Reward Points"

    Private Sub chkRewShowRewPointAcc_CheckedChanged(sender As Object, e As EventArgs) Handles chkRewShowRewPointAcc.CheckedChanged

        TempOptions.ShowRewardPoints = chkRewShowRewPointAcc.Checked

    End Sub

    Private Sub btnRewNew_Click(sender As Object, e As EventArgs) Handles btnRewNew.Click

        Dim dlgNewRewPointAcc As New frmEditRewPointAcc
        Dim NewRow As DataRow = Nothing

        dlgNewRewPointAcc.NewItem = True
        dlgNewRewPointAcc.ItemName = ""
        dlgNewRewPointAcc.ItemLink = ""
        dlgNewRewPointAcc.ItemRemarks = ""
        dlgNewRewPointAcc.ItemSelIdx = -1

        dlgNewRewPointAcc.ShowDialog()

        If dlgNewRewPointAcc.FormSave Then
            ' Columns by index: 0 name, 1 last change date, 2 starts at 0, 3 link, 4 remarks.
            ' Show_RewardPointAccounts and the edit handler read the same positions.
            NewRow = TempTableRewPoints.NewRow
            NewRow.Item(0) = dlgNewRewPointAcc.ItemName
            NewRow.Item(1) = Today
            NewRow.Item(2) = 0
            NewRow.Item(3) = dlgNewRewPointAcc.ItemLink
            NewRow.Item(4) = dlgNewRewPointAcc.ItemRemarks
            ' Rows.Add appends the row at the end, so the last list index selects it once the list
            ' is rebuilt.
            TempTableRewPoints.Rows.Add(NewRow)
            Show_RewardPointAccounts()
            ' The list is rebuilt from the table, so the new row is its last item.
            If lstRewAccounts.Items.Count >= TempTableRewPoints.Rows.Count Then
                lstRewAccounts.SelectedIndex = TempTableRewPoints.Rows.Count - 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Edits the row at the list's selected index through the account dialog. Column 2 is neither
    ''' passed to the dialog nor changed, so its stored value survives an edit.
    ''' </summary>
    Private Sub btnRewEdit_Click(sender As Object, e As EventArgs) Handles btnRewEdit.Click

        Dim dlgRewPointAcc As New frmEditRewPointAcc

        If lstRewAccounts.SelectedIndex > -1 Then
            ' The list index must also be a valid row. This holds as long as the list was built
            ' from this table.
            If lstRewAccounts.SelectedIndex <= TempTableRewPoints.Rows.Count - 1 Then
                dlgRewPointAcc.NewItem = False
                dlgRewPointAcc.ItemName = CStr(TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(0))
                dlgRewPointAcc.ItemLink = CStr(TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(3))
                dlgRewPointAcc.ItemRemarks = CStr(TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(4))
                dlgRewPointAcc.ItemSelIdx = -1
                dlgRewPointAcc.ShowDialog()
                ' When the dialog was saved, its values are written back and the row is stamped
                ' with today's date.
                If dlgRewPointAcc.FormSave Then
                    ' Writes into the same row the dialog was filled from, using the list's
                    ' selected index.
                    TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(0) = dlgRewPointAcc.ItemName
                    TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(1) = Today
                    TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(3) = dlgRewPointAcc.ItemLink
                    TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(4) = dlgRewPointAcc.ItemRemarks
                    ' Called by hand because the selected index does not change, so the event would
                    ' not fire to refresh the link, remarks and date labels.
                    lstRewAccounts_SelectedIndexChanged(sender, e)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected row from the working table. Example: with three rows, deleting index 2
    ''' leaves two rows; 2 is then past the end, so index 1 is selected.
    ''' </summary>
    Private Sub btnRewDel_Click(sender As Object, e As EventArgs) Handles btnRewDel.Click

        Dim RowNewIdx As Integer = -1

        If Not IsNothing(TempTableRewPoints) Then
            If lstRewAccounts.SelectedIndex > -1 And lstRewAccounts.SelectedIndex <= TempTableRewPoints.Rows.Count - 1 Then
                RowNewIdx = lstRewAccounts.SelectedIndex
                ' RemoveAt shifts the later rows up by one, which matches the list that
                ' Show_RewardPointAccounts rebuilds next.
                TempTableRewPoints.Rows.RemoveAt(RowNewIdx)
                Show_RewardPointAccounts()
                ' Keeps the same position after a delete, or moves to the new last row. When the
                ' table becomes empty this sets -1, which clears the selection.
                If RowNewIdx <= TempTableRewPoints.Rows.Count - 1 Then
                    lstRewAccounts.SelectedIndex = RowNewIdx
                Else
                    lstRewAccounts.SelectedIndex = TempTableRewPoints.Rows.Count - 1
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a detail label or the list opens the edit dialog for the selected account.
    ''' btnRewEdit_Click does nothing without a selection.
    ''' </summary>
    Private Sub lblRewLink_DoubleClick(sender As Object, e As EventArgs) Handles lblRewLink.DoubleClick

        btnRewEdit_Click(sender, e)

    End Sub

    Private Sub lblRewRemarksValue_DoubleClick(sender As Object, e As EventArgs) Handles lblRewRemarksValue.DoubleClick

        btnRewEdit_Click(sender, e)

    End Sub

    Private Sub lstRewAccounts_DoubleClick(sender As Object, e As EventArgs) Handles lstRewAccounts.DoubleClick

        btnRewEdit_Click(sender, e)

    End Sub

    Private Sub lstRewAccounts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRewAccounts.SelectedIndexChanged

        ' Cleared first, so the labels stay blank while nothing is selected.
        lblRewLink.Text = ""
        lblRewRemarksValue.Text = ""
        lblRewDate.Text = ""
        If lstRewAccounts.SelectedIndex > -1 Then
            If lstRewAccounts.SelectedIndex <= TempTableRewPoints.Rows.Count - 1 Then
                ' CStr fails on a DBNull value, so the link and remarks cells must hold strings.
                ' btnRewNew_Click fills both.
                lblRewLink.Text = CStr(TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(3))
                lblRewRemarksValue.Text = CStr(TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(4))
                Select Case MainOptions.Language
                    Case "Deutsch"
                        ' Column 1 is joined as text, so the date appears in the current culture's
                        ' format.
                        lblRewDate.Text = "...letztes Update: " & TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(1)
                    Case "English"
                        lblRewDate.Text = "...last update: " & TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(1)
                    Case Else
                        lblRewDate.Text = "...last update: " & TempTableRewPoints.Rows(lstRewAccounts.SelectedIndex).Item(1)
                End Select
            End If
        End If

    End Sub


    Private Sub lblRewLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblRewLink.LinkClicked

        Try
            ' Hands the label text to the shell. Any failure, such as an empty or unknown target,
            ' is caught and shown as a message.
            Process.Start(lblRewLink.Text)
        Catch ex As Exception
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Der Link konnte nicht geöffnet werden. Doppelklicken Sie das Feld und ersetzen Sie den Link mit der korrekten URL.", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("The link could not be opened. Double click the field and replace the link with a valid URL.", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("The link could not be opened. Double click the field and replace the link with a valid URL.", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
        End Try

    End Sub

#End Region

#Region "Sonstiges"

    ''' <summary>
    ''' Creates the tooltips and sets the dialog's captions from MainOptions.Language. Only
    ''' frmOptions_Load calls it, so choosing another language in the combo does not relabel the
    ''' open dialog. "Deutsch" and "English" have their own texts, and any other value gets the
    ''' English ones.
    ''' </summary>
    Private Sub SetLanguageOptions()

        'Erstelle Tooltips
        ReDim ttpButtons(15)
        ' ReDim gives 16 slots, indexes 0 to 15. Each ToolTip is created on Me.components, so it
        ' is disposed with the form. One ToolTip can serve several controls, which is why indexes
        ' 0, 1 and 5 each carry more than one.
        For i As Integer = 0 To UBound(ttpButtons)
            ttpButtons(i) = New ToolTip(Me.components)
        Next

        cmbGenLanguage.Items.Clear()
        cmbGenLanguage.Items.Add("Deutsch")
        cmbGenLanguage.Items.Add("English")

        Select Case MainOptions.Language
            Case "Deutsch"

                'ToolTips
                ttpButtons(0).SetToolTip(btnCategEdit, "Bearbeiten...")
                ttpButtons(0).SetToolTip(btnSubCategEdit, "Bearbeiten...")
                ttpButtons(0).SetToolTip(btnRewEdit, "Bearbeiten...")
                ttpButtons(1).SetToolTip(btnCategDel, "Löschen...")
                ttpButtons(1).SetToolTip(btnSubCategDel, "Löschen...")
                ttpButtons(1).SetToolTip(btnRewDel, "Löschen...")
                ttpButtons(2).SetToolTip(btnCategSort, "Nach Alphabet sortieren...")
                ttpButtons(3).SetToolTip(btnCategUp, "Nach oben verschieben...")
                ttpButtons(4).SetToolTip(btnCategDown, "Nach unten verschieben...")
                ttpButtons(5).SetToolTip(lblRewLink, "Zum Bearbeiten doppelklicken...")
                ttpButtons(5).SetToolTip(lblRewRemarksValue, "Zum Bearbeiten doppelklicken...")
                ttpButtons(6).SetToolTip(btnGenManageCarryOver, "Klicken um wiederkehrende Einnahmen und Ausgaben zu verwalten...")
                ttpButtons(7).SetToolTip(btnGenColWidthReset, "Klicken um Spaltenbreite auf Standartwerte zurückzusetzen...")
                ttpButtons(8).SetToolTip(cmbGenLanguage, "Wählen Sie die Sprache vom Drop-Down Menü...")
                ttpButtons(9).SetToolTip(chkGenPassWord, "Selektieren um Passwortschutz zu aktivieren...")
                ttpButtons(10).SetToolTip(btnCategNew, "Klicken um neue Hauptkategorie hinzuzufügen...")
                ttpButtons(11).SetToolTip(btnSubCategNew, "Klicken um neue Unterkategorie hinzuzufügen...")
                ttpButtons(12).SetToolTip(chkRewShowRewPointAcc, "Selektieren um Punktekonten um Hauptfenster anzuzeigen...")
                ttpButtons(13).SetToolTip(btnRewNew, "Klicken um ein neues Punktekonto hinzuzufügen...")
                ttpButtons(14).SetToolTip(rdbCurrUseCurrExchRate, "Selektieren um den aktuellen Umrechnungskurs aus dem Internet (EZB) zu verwenden...")
                ttpButtons(15).SetToolTip(cmbCurrCurrency, "Wählen Sie die Währung Ihres Haushaltsbuchs vom Drop-Down Menü...")

                Me.Text = "Optionen..."
                btnCancel.Text = "Abbrechen"
                tabGeneral.Text = "Allgemein"
                tabCategories.Text = "Kategorien"
                tabCurrency.Text = "Währung"
                tabRewPoints.Text = "Punktekonten"
                lblGenLanguage.Text = "Sprache"
                chkGenRemarks.Text = "Zusätzliche Bemerkungen aktivieren"
                chkGenSaveColWidth.Text = "Spaltenbreite automatisch speichern"
                btnGenColWidthReset.Text = "Zurücksetzen"
                chkGenSaveDefaultValues.Text = "Default Werte für Einnahmen und fixe Ausgaben speichern und automatisch vorschlagen"
                chkGenCarryOverInc.Text = "Einnahmen automatisch übernehmen"
                chkGenCarryOverExpFix.Text = "Fixe Ausgaben automatisch übernehmen"
                chkGenPassWord.Text = "Passwortschutz aktivieren"
                lblGenPassWordConf.Text = "Bitte bestӓtigen"
                chkGenShowCharPassWord.Text = "Buchstaben anzeigen..."
                btnGenManageCarryOver.Text = "Verwalten..."
                rdbCategInc.Text = "Einahmen"
                rdbCategExpFix.Text = "Fixe Ausgaben"
                rdbCategExpVar.Text = "Variable Ausgaben"
                lblCategCategories.Text = "Kategorien"
                lblCategSubCateg.Text = "Unterkategorien"
                btnCategNew.Text = "Neu..."
                btnSubCategNew.Text = "Neu..."
                lblCurrCurrency.Text = "Währung"
                rdbCurrUseCurrExchRate.Text = "Aktuellen Umrechnungsfaktor verwenden..."
                rdbCurrUseFixExchRate.Text = "Festgelegten Umrechnungsfaktor verwenden..."
                ' Chr(10) breaks the tooltip text into separate lines.
                ttpHelpCurr.SetToolTip(pnlCurInfoExchRate, "Es werden die aktuellen Umrechnungskurse der Europӓischen Zentralbank (EZB) verwendet." & Chr(10) & "Vorraussetzung für die Aktualisierung ist, dass Ihr Computer mit dem Internet verbunden ist und" & Chr(10) & "sowohl Windows als auch Ihre Virenschutz Software dem Programm ermӧglichen auf das Internet zuzugreifen...")
                chkRewShowRewPointAcc.Text = "Punktekonten anzeigen..."
                btnRewNew.Text = "Neu..."
                lblRewRemarks.Text = "Bemerkungen"

            Case "English"

                'ToolTips
                ttpButtons(0).SetToolTip(btnCategEdit, "Edit...")
                ttpButtons(0).SetToolTip(btnSubCategEdit, "Edit...")
                ttpButtons(0).SetToolTip(btnRewEdit, "Edit...")
                ttpButtons(1).SetToolTip(btnCategDel, "Delete...")
                ttpButtons(1).SetToolTip(btnSubCategDel, "Delete...")
                ttpButtons(1).SetToolTip(btnRewDel, "Delete...")
                ttpButtons(2).SetToolTip(btnCategSort, "Sort alphabetically...")
                ttpButtons(3).SetToolTip(btnCategUp, "Move up...")
                ttpButtons(4).SetToolTip(btnCategDown, "Move down...")
                ttpButtons(5).SetToolTip(lblRewLink, "Double click to edit...")
                ttpButtons(5).SetToolTip(lblRewRemarksValue, "Double click to edit...")
                ttpButtons(6).SetToolTip(btnGenManageCarryOver, "Click to manage re-occurring income and expenses...")
                ttpButtons(7).SetToolTip(btnGenColWidthReset, "Click to reset column widths to default settings...")
                ttpButtons(8).SetToolTip(cmbGenLanguage, "Select the language from the drop-down menu...")
                ttpButtons(9).SetToolTip(chkGenPassWord, "Check to activate password protection...")
                ttpButtons(10).SetToolTip(btnCategNew, "Click to add new main category...")
                ttpButtons(11).SetToolTip(btnSubCategNew, "Click to add new sub category...")
                ttpButtons(12).SetToolTip(chkRewShowRewPointAcc, "Check to show reward point accounts in main window...")
                ttpButtons(13).SetToolTip(btnRewNew, "Click to add a new reward point account...")
                ttpButtons(14).SetToolTip(rdbCurrUseCurrExchRate, "Check to use the current exchange rate from the internet (ECB)...")
                ttpButtons(15).SetToolTip(cmbCurrCurrency, "Select the currency of your accounting book from the drop-down menu...")

                Me.Text = "Options..."
                btnCancel.Text = "Cancel"
                tabGeneral.Text = "General"
                tabCategories.Text = "Categories"
                tabCurrency.Text = "Currency"
                tabRewPoints.Text = "Reward Points"
                lblGenLanguage.Text = "Language"
                chkGenRemarks.Text = "Enable additional remarks for items"
                chkGenSaveColWidth.Text = "Automatically save column width"
                btnGenColWidthReset.Text = "Reset"
                chkGenSaveDefaultValues.Text = "Save default values for income and fixed expenses and suggest automatically"
                chkGenCarryOverInc.Text = "Carry over income automatically"
                chkGenCarryOverExpFix.Text = "Carry over fixed expenses automatically"
                chkGenPassWord.Text = "Enable password protection"
                lblGenPassWordConf.Text = "Please confirm"
                chkGenShowCharPassWord.Text = "Show characters..."
                btnGenManageCarryOver.Text = "Manage..."
                rdbCategInc.Text = "Income"
                rdbCategExpFix.Text = "Fixed expenses"
                rdbCategExpVar.Text = "Variable expenses"
                lblCategCategories.Text = "Categories"
                lblCategSubCateg.Text = "Sub categories"
                btnCategNew.Text = "New..."
                btnSubCategNew.Text = "New..."
                lblCurrCurrency.Text = "Currency"
                rdbCurrUseCurrExchRate.Text = "Use current exchange rate..."
                rdbCurrUseFixExchRate.Text = "Use fixed exchange rate..."
                ttpHelpCurr.SetToolTip(pnlCurInfoExchRate, "The software uses current exchange rates from the European Central Bank (ECB)." & Chr(10) & "For updating to the latest exchange rates, your computer needs to be connected to the internet." & Chr(10) & "Furthermore, Windows as well as your anti-virus software have to allow the program to access the internet...")
                chkRewShowRewPointAcc.Text = "Show reward point accounts..."
                btnRewNew.Text = "New..."
                lblRewRemarks.Text = "Remarks"

            ' Falls back to the English texts for any other stored language value.
            Case Else

                'ToolTips
                ttpButtons(0).SetToolTip(btnCategEdit, "Edit...")
                ttpButtons(0).SetToolTip(btnSubCategEdit, "Edit...")
                ttpButtons(0).SetToolTip(btnRewEdit, "Edit...")
                ttpButtons(1).SetToolTip(btnCategDel, "Delete...")
                ttpButtons(1).SetToolTip(btnSubCategDel, "Delete...")
                ttpButtons(1).SetToolTip(btnRewDel, "Delete...")
                ttpButtons(2).SetToolTip(btnCategSort, "Sort alphabetically...")
                ttpButtons(3).SetToolTip(btnCategUp, "Move up...")
                ttpButtons(4).SetToolTip(btnCategDown, "Move down...")
                ttpButtons(5).SetToolTip(lblRewLink, "Double click to edit...")
                ttpButtons(5).SetToolTip(lblRewRemarksValue, "Double click to edit...")
                ttpButtons(6).SetToolTip(btnGenManageCarryOver, "Click to manage re-occurring income and expenses...")
                ttpButtons(7).SetToolTip(btnGenColWidthReset, "Click to reset column widths to default settings...")
                ttpButtons(8).SetToolTip(cmbGenLanguage, "Select the language from the drop-down menu ...")
                ttpButtons(9).SetToolTip(chkGenPassWord, "Check to activate password protection...")
                ttpButtons(10).SetToolTip(btnCategNew, "Click to add new main category...")
                ttpButtons(11).SetToolTip(btnSubCategNew, "Click to add new sub category...")
                ttpButtons(12).SetToolTip(chkRewShowRewPointAcc, "Check to show reward point accounts in main window...")
                ttpButtons(13).SetToolTip(btnRewNew, "Click to add a new reward point account...")
                ttpButtons(14).SetToolTip(rdbCurrUseCurrExchRate, "Check to use the current exchange rate from the internet (ECB)...")
                ttpButtons(15).SetToolTip(cmbCurrCurrency, "Select the currency of your accounting book from the drop-down menu...")

                Me.Text = "Options..."
                btnCancel.Text = "Cancel"
                tabGeneral.Text = "General"
                tabCategories.Text = "Categories"
                tabCurrency.Text = "Currency"
                tabRewPoints.Text = "Reward Points"
                lblGenLanguage.Text = "Language"
                chkGenRemarks.Text = "Enable additional remarks for items"
                chkGenSaveColWidth.Text = "Automatically save column width"
                btnGenColWidthReset.Text = "Reset"
                chkGenSaveDefaultValues.Text = "Save default values for income and fixed expenses and suggest automatically"
                chkGenCarryOverInc.Text = "Carry over income automatically"
                chkGenCarryOverExpFix.Text = "Carry over fixed expenses automatically"
                chkGenPassWord.Text = "Enable password protection"
                lblGenPassWordConf.Text = "Please confirm"
                chkGenShowCharPassWord.Text = "Show characters..."
                btnGenManageCarryOver.Text = "Manage..."
                rdbCategInc.Text = "Income"
                rdbCategExpFix.Text = "Fixed expenses"
                rdbCategExpVar.Text = "Variable expenses"
                lblCategCategories.Text = "Categories"
                lblCategSubCateg.Text = "Sub categories"
                btnCategNew.Text = "New..."
                btnSubCategNew.Text = "New..."
                lblCurrCurrency.Text = "Currency"
                rdbCurrUseCurrExchRate.Text = "Use current exchange rate..."
                rdbCurrUseFixExchRate.Text = "Use fixed exchange rate..."
                ttpHelpCurr.SetToolTip(pnlCurInfoExchRate, "The software uses current exchange rates from the European Central Bank (ECB)." & Chr(10) & "For updating to the latest exchange rates, your computer needs to be connected to the internet." & Chr(10) & "Furthermore, Windows as well as your anti-virus software have to allow the program to access the internet...")
                chkRewShowRewPointAcc.Text = "Show reward point accounts..."
                btnRewNew.Text = "New..."
                lblRewRemarks.Text = "Remarks"

        End Select

    End Sub

    ''' <summary>
    ''' Copies the option fields one at a time from source to target; only the target is ByRef.
    ''' BaseCurr and the carry-over column widths are not in this list, so they are never changed
    ''' through the working copy.
    ''' </summary>
    Private Sub Swap_Options(ByRef OptionTarget As Opt, ByVal OptionSource As Opt)

        OptionTarget.Language = OptionSource.Language
        OptionTarget.Remarks = OptionSource.Remarks
        OptionTarget.CurrentExchRate = OptionSource.CurrentExchRate
        OptionTarget.SaveColWidth = OptionSource.SaveColWidth
        OptionTarget.ColWidthInc_Categ = OptionSource.ColWidthInc_Categ
        OptionTarget.ColWidthInc_SubCateg = OptionSource.ColWidthInc_SubCateg
        OptionTarget.ColWidthInc_Remarks = OptionSource.ColWidthInc_Remarks
        OptionTarget.ColWidthInc_Date = OptionSource.ColWidthInc_Date
        OptionTarget.ColWidthInc_Amount = OptionSource.ColWidthInc_Amount
        OptionTarget.ColWidthInc_Curr = OptionSource.ColWidthInc_Curr
        OptionTarget.ColWidthExpFix_Categ = OptionSource.ColWidthExpFix_Categ
        OptionTarget.ColWidthExpFix_SubCateg = OptionSource.ColWidthExpFix_SubCateg
        OptionTarget.ColWidthExpFix_Remarks = OptionSource.ColWidthExpFix_Remarks
        OptionTarget.ColWidthExpFix_Date = OptionSource.ColWidthExpFix_Date
        OptionTarget.ColWidthExpFix_Amount = OptionSource.ColWidthExpFix_Amount
        OptionTarget.ColWidthExpFix_Curr = OptionSource.ColWidthExpFix_Curr
        OptionTarget.ColWidthExpVar_Categ = OptionSource.ColWidthExpVar_Categ
        OptionTarget.ColWidthExpVar_SubCateg = OptionSource.ColWidthExpVar_SubCateg
        OptionTarget.ColWidthExpVar_Remarks = OptionSource.ColWidthExpVar_Remarks
        OptionTarget.ColWidthExpVar_Date = OptionSource.ColWidthExpVar_Date
        OptionTarget.ColWidthExpVar_Amount = OptionSource.ColWidthExpVar_Amount
        OptionTarget.ColWidthExpVar_Curr = OptionSource.ColWidthExpVar_Curr
        OptionTarget.ColWidthRewName = OptionSource.ColWidthRewName
        OptionTarget.ColWidthRewBalance = OptionSource.ColWidthRewBalance
        OptionTarget.ColWidthRewLink = OptionSource.ColWidthRewLink
        OptionTarget.SaveDefaultIncExp = OptionSource.SaveDefaultIncExp
        OptionTarget.CarryOverInc = OptionSource.CarryOverInc
        OptionTarget.CarryOverExpFix = OptionSource.CarryOverExpFix
        OptionTarget.PasswordActive = OptionSource.PasswordActive
        OptionTarget.Password = OptionSource.Password
        OptionTarget.CurrentExchRate = OptionSource.CurrentExchRate
        ' DefCurr is copied field by field: name, factor and rate date.
        OptionTarget.DefCurr.Name = OptionSource.DefCurr.Name
        OptionTarget.DefCurr.Factor = OptionSource.DefCurr.Factor
        OptionTarget.DefCurr.CurrencyDate = OptionSource.DefCurr.CurrencyDate
        OptionTarget.ShowRewardPoints = OptionSource.ShowRewardPoints

    End Sub

    ''' <summary>
    ''' Deep-copies a category array from CategSource into CategTarget. The target comes first, as
    ''' in the calls from frmOptions_Load and btnOK_Click.
    ''' </summary>
    Private Sub Swap_Categ(ByRef CategTarget() As Categ, ByVal CategSource() As Categ)

        Dim ILoop As Integer = 0
        Dim ISubCategLoop As Integer = 0

        ' A Nothing source makes the target Nothing too, replacing whatever it held.
        If Not IsNothing(CategSource) Then
            For ILoop = 0 To UBound(CategSource)
                ' Copies element by element so the target gets its own arrays instead of sharing
                ' the source's. Edits made in the dialog therefore never reach CategInc,
                ' CategExpFix or CategExpVar until OK copies back. ReDim Preserve to the loop
                ' index leaves the target exactly as long as the source, even if it was longer
                ' before.
                ReDim Preserve CategTarget(ILoop)
                CategTarget(ILoop).Name = CategSource(ILoop).Name
                ' Reads UBound of every SubCateg, so each source category must have at least the
                ' "break" entry.
                For ISubCategLoop = 0 To UBound(CategSource(ILoop).SubCateg)
                    ' Each inner ReDim Preserve also trims a target SubCateg or DefVal that was
                    ' longer before, so both end up as long as the source's SubCateg. The source
                    ' DefVal is read at the SubCateg indexes, so it must be at least that long.
                    ReDim Preserve CategTarget(ILoop).SubCateg(ISubCategLoop)
                    ReDim Preserve CategTarget(ILoop).DefVal(ISubCategLoop)
                    CategTarget(ILoop).SubCateg(ISubCategLoop) = CategSource(ILoop).SubCateg(ISubCategLoop)
                    CategTarget(ILoop).DefVal(ISubCategLoop) = CategSource(ILoop).DefVal(ISubCategLoop)
                Next
            Next
        Else
            ' An empty category list is represented by Nothing, not by a zero-length array. All
            ' readers check IsNothing first.
            CategTarget = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lstCateg from the Temp array of the checked category radio button. With no button
    ''' checked or a Nothing array, the list stays empty and no row is selected.
    ''' </summary>
    Private Sub Show_Categ()

        Dim I As Integer

        lstCateg.Items.Clear()
        If rdbCategInc.Checked And Not IsNothing(TempCategInc) Then
            For I = 0 To UBound(TempCategInc)
                lstCateg.Items.Add(TempCategInc(I).Name)
            Next
        ElseIf rdbCategExpFix.Checked And Not IsNothing(TempCategExpFix) Then
            For I = 0 To UBound(TempCategExpFix)
                lstCateg.Items.Add(TempCategExpFix(I).Name)
            Next
        ElseIf rdbCategExpVar.Checked And Not IsNothing(TempCategExpVar) Then
            For I = 0 To UBound(TempCategExpVar)
                lstCateg.Items.Add(TempCategExpVar(I).Name)
            Next
        End If
        If lstCateg.Items.Count > 0 Then
            ' Selecting row 0 fires lstCateg_SelectedIndexChanged, which refreshes the subcategory
            ' list.
            lstCateg.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lstSubCateg for the category selected in lstCateg, reading from the array passed
    ''' in, and sets the subcategory controls to enabled or greyed. The caller must pass the array
    ''' that matches the checked radio button, because the index comes from lstCateg.
    ''' </summary>
    Private Sub Show_SubCateg(ByVal Category() As Categ)

        Dim I As Integer = 0
        Dim SubCateg As String = ""

        lstSubCateg.Items.Clear()
        If Not IsNothing(Category) Then
            ' If the selected index lies past the array, the list stays empty.
            If lstCateg.SelectedIndex > -1 And lstCateg.SelectedIndex <= UBound(Category) Then
                ' Entry 0 alone tells whether the category has any subcategories. A category with
                ' none holds only {"break"}, and then the subcategory list, edit and delete
                ' buttons are greyed out.
                SubCateg = Category(lstCateg.SelectedIndex).SubCateg(0)
                If SubCateg <> "break" Then
                    pnlCategConnect.BackgroundImage = My.Resources.connection_categ
                    lblCategSubCateg.ForeColor = Color.Black
                    lstSubCateg.Enabled = True
                    btnSubCategEdit.Enabled = True
                    btnSubCategEdit.BackgroundImage = My.Resources.edit
                    btnSubCategDel.Enabled = True
                    btnSubCategDel.BackgroundImage = My.Resources.delete
                Else
                    pnlCategConnect.BackgroundImage = My.Resources.connection_categ_disabl
                    lblCategSubCateg.ForeColor = Color.Gray
                    lstSubCateg.Enabled = False
                    btnSubCategEdit.Enabled = False
                    btnSubCategEdit.BackgroundImage = My.Resources.edit_disabled
                    btnSubCategDel.Enabled = False
                    btnSubCategDel.BackgroundImage = My.Resources.delete_disabled
                End If
                ' Walks the subcategory entries up to the "break" end marker. Every category is
                ' created with this marker and every edit keeps it last, so the loop always stops.
                ' Without the marker it would run off the array.
                Do Until SubCateg = "break"
                    lstSubCateg.Items.Add(Category(lstCateg.SelectedIndex).SubCateg(I))
                    I += 1
                    SubCateg = Category(lstCateg.SelectedIndex).SubCateg(I)
                Loop
            End If
        End If
        ' No selected category or no array: the subcategory controls are greyed out.
        If lstCateg.SelectedIndex = -1 Or IsNothing(Category) Then
            pnlCategConnect.BackgroundImage = My.Resources.connection_categ_disabl
            lblCategSubCateg.ForeColor = Color.Gray
            lstSubCateg.Enabled = False
            btnSubCategEdit.Enabled = False
            btnSubCategEdit.BackgroundImage = My.Resources.edit_disabled
            btnSubCategDel.Enabled = False
            btnSubCategDel.BackgroundImage = My.Resources.delete_disabled
        End If

    End Sub

    ''' <summary>
    ''' Appends a category to the array passed by reference, so the Temp field itself grows.
    ''' </summary>
    Private Sub AddCateg(ByRef Category() As Categ, ByVal CategName As String)

        If IsNothing(Category) Then
            ' The first category of an empty type creates the array.
            ReDim Category(0)
        Else
            ' Example: a two-element array (UBound 1) grows to three elements, and the new
            ' category sits at index 2.
            ReDim Preserve Category(UBound(Category) + 1)
        End If

        Category(UBound(Category)).Name = CategName
        ' A new category starts with SubCateg = {"break"} and DefVal = {0}. Show_SubCateg reads
        ' SubCateg(0) without a length check, so this entry must exist.
        ReDim Preserve Category(UBound(Category)).SubCateg(0)
        Category(UBound(Category)).SubCateg(0) = "break"
        ReDim Preserve Category(UBound(Category)).DefVal(0)
        Category(UBound(Category)).DefVal(0) = 0
        ' Show_Categ selects row 0 first. The next line then moves the selection to the new row,
        ' which fires lstCateg_SelectedIndexChanged for it.
        Show_Categ()
        ' Selects the new category, which is always the last row.
        lstCateg.SelectedIndex = lstCateg.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Deletes the selected category from the array passed by reference, asking first when it holds
    ''' several subcategories. It then refreshes both lists and keeps a nearby row selected.
    ''' </summary>
    Private Sub Delete_Categ(ByRef Category() As Categ)

        Dim ItemPos As Integer = -1
        Dim IsGrad As MsgBoxResult = MsgBoxResult.Yes

        If Not IsNothing(Category) Then
            ' Example for the prompt rule below: {"A","B","break"} has UBound 2 and is deleted
            ' without asking, while {"A","B","C","break"} has UBound 3 and asks first.
            If lstCateg.SelectedIndex > -1 And lstCateg.SelectedIndex <= UBound(Category) Then
                ' Asks for confirmation only when SubCateg has more than three entries, counting
                ' the "break" marker. Otherwise IsGrad keeps its initial Yes and the category is
                ' deleted without asking.
                If UBound(Category(lstCateg.SelectedIndex).SubCateg) > 2 Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            IsGrad = MsgBox("Mӧchten Sie die selektierte Kategorie samt aller Unterkategorien lӧschen?", MsgBoxStyle.YesNo, MsgTitle)
                        Case "English"
                            IsGrad = MsgBox("Do you want to delete the selected category including all sub categories?", MsgBoxStyle.YesNo, MsgTitle)
                        Case Else
                            IsGrad = MsgBox("Do you want to delete the selected category including all sub categories?", MsgBoxStyle.YesNo, MsgTitle)
                    End Select
                End If
                If IsGrad = MsgBoxResult.Yes Then
                    ' Three cases: the last entry is dropped by shrinking; the only entry turns
                    ' the array into Nothing; a middle entry is removed by shifting all later
                    ' categories down one and shrinking by one. Category is ByRef, so Nothing
                    ' reaches the Temp array.
                    If lstCateg.SelectedIndex = UBound(Category) And UBound(Category) <> 0 Then
                        ReDim Preserve Category(lstCateg.SelectedIndex - 1)
                    ElseIf UBound(Category) = 0 Then
                        Category = Nothing
                    Else
                        ' Each later category is copied one place down. The inner ReDim Preserve
                        ' sizes the receiving SubCateg and DefVal to the length of the category
                        ' moved into them.
                        For I As Integer = lstCateg.SelectedIndex To UBound(Category) - 1
                            Category(I).Name = Category(I + 1).Name
                            For J As Integer = 0 To UBound(Category(I + 1).SubCateg)
                                ReDim Preserve Category(I).SubCateg(J)
                                ReDim Preserve Category(I).DefVal(J)
                                Category(I).SubCateg(J) = Category(I + 1).SubCateg(J)
                                Category(I).DefVal(J) = Category(I + 1).DefVal(J)
                            Next
                        Next
                        ReDim Preserve Category(UBound(Category) - 1)
                    End If
                    ' Keeps the selection at the same position, or on the new last row if the last
                    ' one was removed. Example: with three categories, deleting index 2 selects
                    ' index 1.
                    ItemPos = lstCateg.SelectedIndex
                    Show_Categ()
                    If lstCateg.Items.Count = 0 Then
                        lstCateg.SelectedIndex = -1
                    ElseIf ItemPos = lstCateg.Items.Count Then
                        lstCateg.SelectedIndex = ItemPos - 1
                    Else
                        lstCateg.SelectedIndex = ItemPos
                    End If
                    ' Show_SubCateg runs again with the final selection, so the subcategory list
                    ' matches the category now selected. For a Nothing array it greys the
                    ' controls.
                    Show_SubCateg(Category)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends a subcategory to the category selected in lstCateg. Nothing is added when the array
    ''' is Nothing or no category is selected.
    ''' </summary>
    Private Sub AddSubCateg(ByRef Category() As Categ, ByVal SubCategName As String)

        If Not IsNothing(Category) Then
            If lstCateg.SelectedIndex > -1 And lstCateg.SelectedIndex <= UBound(Category) Then
                ' Grows SubCateg by one and moves the "break" marker to the new last slot, then
                ' puts the new name just before it. Example: {"Rent","break"} becomes
                ' {"Rent","Water","break"}. DefVal is resized to the same length in the next lines
                ' so both arrays stay index-aligned.
                ReDim Preserve Category(lstCateg.SelectedIndex).SubCateg(UBound(Category(lstCateg.SelectedIndex).SubCateg) + 1)
                Category(lstCateg.SelectedIndex).SubCateg(UBound(Category(lstCateg.SelectedIndex).SubCateg)) = "break"
                Category(lstCateg.SelectedIndex).SubCateg(UBound(Category(lstCateg.SelectedIndex).SubCateg) - 1) = SubCategName
                ' DefVal must keep exactly the length of SubCateg. Delete, move and sort all copy
                ' both arrays with the same index.
                ReDim Preserve Category(lstCateg.SelectedIndex).DefVal(UBound(Category(lstCateg.SelectedIndex).SubCateg))
                ' Both the marker slot and the new entry, which now sits where the marker was, get
                ' DefVal 0.
                Category(lstCateg.SelectedIndex).DefVal(UBound(Category(lstCateg.SelectedIndex).SubCateg)) = 0
                Category(lstCateg.SelectedIndex).DefVal(UBound(Category(lstCateg.SelectedIndex).SubCateg) - 1) = 0
                Show_SubCateg(Category)
                ' Selects the new subcategory. It is the last shown item because the "break"
                ' marker is not listed.
                lstSubCateg.SelectedIndex = lstSubCateg.Items.Count - 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected subcategory from the selected category, then rebuilds the list and
    ''' keeps a nearby entry selected.
    ''' </summary>
    Private Sub Delete_SubCateg(ByRef Category() As Categ)

        Dim I As Integer
        Dim ItemPos As Integer = -1

        If Not IsNothing(Category) Then
            If lstCateg.SelectedIndex > -1 And lstCateg.SelectedIndex <= UBound(Category) Then
                ' The bound includes the marker slot, but the list never shows the marker, so a
                ' selection cannot reach it.
                If lstSubCateg.SelectedIndex > -1 And lstSubCateg.SelectedIndex <= UBound(Category(lstCateg.SelectedIndex).SubCateg) Then
                    ' Shifts the later entries, including the "break" marker, down by one, then
                    ' cuts both arrays by one. Example: deleting index 0 of {"A","B","break"}
                    ' gives {"B","break"}.
                    For I = lstSubCateg.SelectedIndex To UBound(Category(lstCateg.SelectedIndex).SubCateg) - 1
                        Category(lstCateg.SelectedIndex).SubCateg(I) = Category(lstCateg.SelectedIndex).SubCateg(I + 1)
                        Category(lstCateg.SelectedIndex).DefVal(I) = Category(lstCateg.SelectedIndex).DefVal(I + 1)
                    Next
                    ReDim Preserve Category(lstCateg.SelectedIndex).SubCateg(UBound(Category(lstCateg.SelectedIndex).SubCateg) - 1)
                    ReDim Preserve Category(lstCateg.SelectedIndex).DefVal(UBound(Category(lstCateg.SelectedIndex).DefVal) - 1)
                    ' Saved before Show_SubCateg clears the list, which also resets the selection.
                    ItemPos = lstSubCateg.SelectedIndex
                    Show_SubCateg(Category)
                    ' Example: deleting "B" from {"A","B","break"} leaves one shown item; ItemPos
                    ' 1 equals that count, so index 0 is selected. Deleting the only subcategory
                    ' leaves {"break"}, and Show_SubCateg greys the controls.
                    If lstSubCateg.Items.Count = 0 Then
                        lstSubCateg.SelectedIndex = -1
                    ElseIf ItemPos = lstSubCateg.Items.Count Then
                        lstSubCateg.SelectedIndex = ItemPos - 1
                    Else
                        lstSubCateg.SelectedIndex = ItemPos
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Renames the selected category in place. Its subcategories and default values stay where they
    ''' are.
    ''' </summary>
    Private Sub Edit_Categ(ByRef Category() As Categ, ByVal NewName As String)

        Dim ItemPos As Integer = -1

        If Not IsNothing(Category) Then
            If lstCateg.SelectedIndex > -1 And lstCateg.SelectedIndex <= UBound(Category) Then
                ItemPos = lstCateg.SelectedIndex
                Category(lstCateg.SelectedIndex).Name = NewName
                ' Show_Categ resets the selection to row 0. Setting ItemPos again afterwards fires
                ' SelectedIndexChanged, which shows the subcategories of the edited category
                ' again.
                Show_Categ()
                Show_SubCateg(Category)
                lstCateg.SelectedIndex = ItemPos
            End If
        End If

    End Sub

    ''' <summary>
    ''' Renames the subcategory at the list's selected index. The list shows SubCateg in array order
    ''' without the marker, so that index is also the array index.
    ''' </summary>
    Private Sub Edit_SubCateg(ByRef Category() As Categ, ByVal NewName As String)

        Dim ItemPos As Integer = -1

        If Not IsNothing(Category) Then
            If lstCateg.SelectedIndex > -1 And lstCateg.SelectedIndex <= UBound(Category) Then
                If lstSubCateg.SelectedIndex > -1 And lstSubCateg.SelectedIndex <= UBound(Category(lstCateg.SelectedIndex).SubCateg) Then
                    ' Show_SubCateg clears the list, so the position is saved first and restored
                    ' afterwards.
                    ItemPos = lstSubCateg.SelectedIndex
                    Category(lstCateg.SelectedIndex).SubCateg(lstSubCateg.SelectedIndex) = NewName
                    Show_SubCateg(Category)
                    lstSubCateg.SelectedIndex = ItemPos
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves the selected category or subcategory one place up or down in the array passed by
    ''' reference. It then rebuilds the lists and selects the moved entry at its new place. SortType
    ''' chooses which list is meant: "Category" or "SubCategory".
    ''' </summary>
    Private Sub MoveCateg(ByRef SortCategory() As Categ, ByVal SortType As String, ByVal Up As Boolean)

        Dim TempCateg As New Categ
        Dim SortCategPos As Integer = 0
        Dim SortKategPos As Integer = 0
        Dim ILoop As Integer = 0

        If Not IsNothing(SortCategory) Then
            If SortType = "Category" Then
                SortCategPos = lstCateg.SelectedIndex
                If SortCategPos > -1 Then
                    ' Up needs a row above (position > 0). Down needs a row below (position <=
                    ' UBound - 1). At the edges nothing happens.
                    If (Up And SortCategPos > 0) Or (Up = False And SortCategPos <= UBound(SortCategory) - 1) Then
                        ' Categories are swapped by copying names and both arrays through
                        ' TempCateg. Each target array is redimensioned to the length of the one
                        ' it receives, keeping DefVal aligned with SubCateg.
                        TempCateg.Name = SortCategory(SortCategPos).Name
                        ' TempCateg holds a full copy of the moving category while its slot is
                        ' overwritten by the neighbour.
                        For ILoop = 0 To UBound(SortCategory(SortCategPos).SubCateg)
                            If ILoop = 0 Then
                                ' ReDim without Preserve at slot 0 discards TempCateg's earlier
                                ' arrays, so a short category keeps no entries from an earlier,
                                ' longer one. The Preserve steps then grow it one slot at a time.
                                ReDim TempCateg.SubCateg(0)
                                ReDim TempCateg.DefVal(0)
                            Else
                                ReDim Preserve TempCateg.SubCateg(ILoop)
                                ReDim Preserve TempCateg.DefVal(ILoop)
                            End If
                            TempCateg.SubCateg(ILoop) = SortCategory(SortCategPos).SubCateg(ILoop)
                            TempCateg.DefVal(ILoop) = SortCategory(SortCategPos).DefVal(ILoop)
                        Next
                        ' Example for Up: with categories {X, Y, Z} and Z selected at position 2,
                        ' Y's data moves to slot 2, Z's moves to slot 1, and row 1 is selected.
                        If Up Then
                            SortCategory(SortCategPos).Name = SortCategory(SortCategPos - 1).Name
                            For ILoop = 0 To UBound(SortCategory(SortCategPos - 1).SubCateg)
                                If ILoop = 0 Then
                                    ReDim SortCategory(SortCategPos).SubCateg(0)
                                    ReDim SortCategory(SortCategPos).DefVal(0)
                                Else
                                    ReDim Preserve SortCategory(SortCategPos).SubCateg(ILoop)
                                    ReDim Preserve SortCategory(SortCategPos).DefVal(ILoop)
                                End If
                                SortCategory(SortCategPos).SubCateg(ILoop) = SortCategory(SortCategPos - 1).SubCateg(ILoop)
                                SortCategory(SortCategPos).DefVal(ILoop) = SortCategory(SortCategPos - 1).DefVal(ILoop)
                            Next
                            SortCategory(SortCategPos - 1).Name = TempCateg.Name
                            For ILoop = 0 To UBound(TempCateg.SubCateg)
                                If ILoop = 0 Then
                                    ReDim SortCategory(SortCategPos - 1).SubCateg(0)
                                    ReDim SortCategory(SortCategPos - 1).DefVal(0)
                                Else
                                    ReDim Preserve SortCategory(SortCategPos - 1).SubCateg(ILoop)
                                    ReDim Preserve SortCategory(SortCategPos - 1).DefVal(ILoop)
                                End If
                                SortCategory(SortCategPos - 1).SubCateg(ILoop) = TempCateg.SubCateg(ILoop)
                                SortCategory(SortCategPos - 1).DefVal(ILoop) = TempCateg.DefVal(ILoop)
                            Next
                            ' Show_Categ resets the selection to row 0. Setting the moved row
                            ' afterwards fires SelectedIndexChanged, which shows that row's
                            ' subcategories again.
                            Show_Categ()
                            Show_SubCateg(SortCategory)
                            lstCateg.SelectedIndex = SortCategPos - 1
                        Else
                            SortCategory(SortCategPos).Name = SortCategory(SortCategPos + 1).Name
                            For ILoop = 0 To UBound(SortCategory(SortCategPos + 1).SubCateg)
                                If ILoop = 0 Then
                                    ReDim SortCategory(SortCategPos).SubCateg(0)
                                    ReDim SortCategory(SortCategPos).DefVal(0)
                                Else
                                    ReDim Preserve SortCategory(SortCategPos).SubCateg(ILoop)
                                    ReDim Preserve SortCategory(SortCategPos).DefVal(ILoop)
                                End If
                                SortCategory(SortCategPos).SubCateg(ILoop) = SortCategory(SortCategPos + 1).SubCateg(ILoop)
                                SortCategory(SortCategPos).DefVal(ILoop) = SortCategory(SortCategPos + 1).DefVal(ILoop)
                            Next
                            SortCategory(SortCategPos + 1).Name = TempCateg.Name
                            For ILoop = 0 To UBound(TempCateg.SubCateg)
                                If ILoop = 0 Then
                                    ReDim SortCategory(SortCategPos + 1).SubCateg(0)
                                    ReDim SortCategory(SortCategPos + 1).DefVal(0)
                                Else
                                    ReDim Preserve SortCategory(SortCategPos + 1).SubCateg(ILoop)
                                    ReDim Preserve SortCategory(SortCategPos + 1).DefVal(ILoop)
                                End If
                                SortCategory(SortCategPos + 1).SubCateg(ILoop) = TempCateg.SubCateg(ILoop)
                                SortCategory(SortCategPos + 1).DefVal(ILoop) = TempCateg.DefVal(ILoop)
                            Next
                            Show_Categ()
                            Show_SubCateg(SortCategory)
                            lstCateg.SelectedIndex = SortCategPos + 1
                        End If
                    End If
                End If
            ElseIf SortType = "SubCategory" Then
                ' For subcategories, SortCategPos is the position in lstSubCateg, which is also
                ' the SubCateg index.
                SortCategPos = lstSubCateg.SelectedIndex
                If SortCategPos > -1 Then
                    ' The owning category is found by matching the shown subcategory list against
                    ' the data, not through lstCateg.SelectedIndex.
                    SortKategPos = Get_Kateg_Von_UnterKateg(SortCategory)
                    ' -1 means no category matched the shown list, and nothing moves.
                    If SortKategPos > -1 Then
                        ' The upper bound for moving down is UBound - 2 because the last slot
                        ' holds "break". Example: for {"A","B","break"} (UBound 2), only index 0
                        ' may move down, so the marker never moves.
                        If (Up And SortCategPos > 0) Or (Up = False And SortCategPos <= UBound(SortCategory(SortKategPos).SubCateg) - 2) Then
                            ' A single-slot TempCateg is enough to swap one name and its DefVal
                            ' with the neighbour.
                            ReDim TempCateg.SubCateg(0)
                            ReDim TempCateg.DefVal(0)
                            TempCateg.SubCateg(0) = SortCategory(SortKategPos).SubCateg(SortCategPos)
                            TempCateg.DefVal(0) = SortCategory(SortKategPos).DefVal(SortCategPos)
                            If Up Then
                                SortCategory(SortKategPos).SubCateg(SortCategPos) = SortCategory(SortKategPos).SubCateg(SortCategPos - 1)
                                SortCategory(SortKategPos).DefVal(SortCategPos) = SortCategory(SortKategPos).DefVal(SortCategPos - 1)
                                SortCategory(SortKategPos).SubCateg(SortCategPos - 1) = TempCateg.SubCateg(0)
                                SortCategory(SortKategPos).DefVal(SortCategPos - 1) = TempCateg.DefVal(0)
                                ' The category selection is unchanged, so Show_SubCateg rebuilds
                                ' the same category's list before the moved entry is selected.
                                Show_SubCateg(SortCategory)
                                lstSubCateg.SelectedIndex = SortCategPos - 1
                            Else
                                SortCategory(SortKategPos).SubCateg(SortCategPos) = SortCategory(SortKategPos).SubCateg(SortCategPos + 1)
                                SortCategory(SortKategPos).DefVal(SortCategPos) = SortCategory(SortKategPos).DefVal(SortCategPos + 1)
                                SortCategory(SortKategPos).SubCateg(SortCategPos + 1) = TempCateg.SubCateg(0)
                                SortCategory(SortKategPos).DefVal(SortCategPos + 1) = TempCateg.DefVal(0)
                                Show_SubCateg(SortCategory)
                                lstSubCateg.SelectedIndex = SortCategPos + 1
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the index of the first category whose entries before the "break" marker equal,
    ''' position by position, the items now in lstSubCateg. Returns -1 when nothing matches or the
    ''' array is Nothing. Categories with only the marker are skipped.
    ''' </summary>
    Private Function Get_Kateg_Von_UnterKateg(ByVal KategTyp() As Categ) As Integer

        Dim I As Integer
        Dim J As Integer
        Dim Found As Boolean = False
        Dim FoundPos As Integer = -1

        If Not IsNothing(KategTyp) Then
            For I = 0 To UBound(KategTyp)
                ' UBound counts the marker, so it equals the number of shown items. Example:
                ' {"A","B","break"} has UBound 2 and can match a list of two items. UBound > 0
                ' skips categories that hold only the marker.
                If UBound(KategTyp(I).SubCateg) > 0 And UBound(KategTyp(I).SubCateg) = lstSubCateg.Items.Count Then
                    ' Found becomes True after each matching position and False at the first
                    ' mismatch. So after the loop it is True only if every shown item matched.
                    For J = 0 To UBound(KategTyp(I).SubCateg) - 1
                        If KategTyp(I).SubCateg(J) = lstSubCateg.Items(J) Then
                            Found = True
                            FoundPos = I
                        Else
                            Found = False
                            Exit For
                        End If
                    Next
                End If
                ' Stops at the first full match, so later categories with the same list are never
                ' checked.
                If Found Then Exit For
            Next
        Else
            FoundPos = -1
        End If

        Return FoundPos

    End Function

    ''' <summary>
    ''' Sorts by name either the whole category array or the subcategories of the category shown in
    ''' lstSubCateg. SortAsc True sorts A to Z and False sorts Z to A, both ignoring case. For
    ''' categories, each swap moves the name together with both arrays.
    ''' </summary>
    Private Sub Sort_Categ_Alphabet(ByVal SortAsc As Boolean, ByVal SortType As String, ByRef SortCateg() As Categ)

        Dim KategPos As Integer
        Dim DoSwapCateg As Boolean = False
        Dim CategPos1 As Integer
        Dim CategPos2 As Integer
        Dim SubCategPos As Integer
        Dim TempCategPos2 As Integer = 0
        Dim TempCateg As New Categ

        If Not IsNothing(SortCateg) Then
            If SortType = "Category" Then
                ' UBound > 0 means at least two categories, the least that can be sorted.
                If UBound(SortCateg) > 0 Then
                    For CategPos1 = 0 To UBound(SortCateg)
                        ' Exchange sort: whenever a later entry should come first, it is swapped
                        ' into CategPos1 at once. With CompareMethod.Text the comparison ignores
                        ' case. SortAsc = True puts "apple" before "Banana"; False reverses this.
                        For CategPos2 = CategPos1 + 1 To UBound(SortCateg)
                            ' Example, ascending, {"C","A","B"}: position 0 takes "A" from
                            ' position 1, giving {"A","C","B"}. Position 1 then takes "B", giving
                            ' {"A","B","C"}.
                            If SortAsc Then
                                If StrComp(SortCateg(CategPos1).Name, SortCateg(CategPos2).Name, CompareMethod.Text) > 0 Then
                                    DoSwapCateg = True
                                    TempCategPos2 = CategPos2
                                End If
                            Else
                                If StrComp(SortCateg(CategPos1).Name, SortCateg(CategPos2).Name, CompareMethod.Text) < 0 Then
                                    DoSwapCateg = True
                                    TempCategPos2 = CategPos2
                                End If
                            End If
                            If DoSwapCateg Then
                                ' Swaps whole categories through TempCateg. The SubCateg and
                                ' DefVal arrays are rebuilt at the length of the category they
                                ' receive, so categories with different numbers of subcategories
                                ' can trade places.
                                TempCateg.Name = SortCateg(CategPos1).Name
                                For SubCategPos = 0 To UBound(SortCateg(CategPos1).SubCateg)
                                    If SubCategPos = 0 Then
                                        ReDim TempCateg.SubCateg(0)
                                        ReDim TempCateg.DefVal(0)
                                    Else
                                        ReDim Preserve TempCateg.SubCateg(SubCategPos)
                                        ReDim Preserve TempCateg.DefVal(SubCategPos)
                                    End If
                                    TempCateg.SubCateg(SubCategPos) = SortCateg(CategPos1).SubCateg(SubCategPos)
                                    TempCateg.DefVal(SubCategPos) = SortCateg(CategPos1).DefVal(SubCategPos)
                                Next
                                SortCateg(CategPos1).Name = SortCateg(TempCategPos2).Name
                                For SubCategPos = 0 To UBound(SortCateg(TempCategPos2).SubCateg)
                                    If SubCategPos = 0 Then
                                        ReDim SortCateg(CategPos1).SubCateg(0)
                                        ReDim SortCateg(CategPos1).DefVal(0)
                                    Else
                                        ReDim Preserve SortCateg(CategPos1).SubCateg(SubCategPos)
                                        ReDim Preserve SortCateg(CategPos1).DefVal(SubCategPos)
                                    End If
                                    SortCateg(CategPos1).SubCateg(SubCategPos) = SortCateg(TempCategPos2).SubCateg(SubCategPos)
                                    SortCateg(CategPos1).DefVal(SubCategPos) = SortCateg(TempCategPos2).DefVal(SubCategPos)
                                Next
                                SortCateg(TempCategPos2).Name = TempCateg.Name
                                For SubCategPos = 0 To UBound(TempCateg.SubCateg)
                                    If SubCategPos = 0 Then
                                        ReDim SortCateg(TempCategPos2).SubCateg(0)
                                        ReDim SortCateg(TempCategPos2).DefVal(0)
                                    Else
                                        ReDim Preserve SortCateg(TempCategPos2).SubCateg(SubCategPos)
                                        ReDim Preserve SortCateg(TempCategPos2).DefVal(SubCategPos)
                                    End If
                                    SortCateg(TempCategPos2).SubCateg(SubCategPos) = TempCateg.SubCateg(SubCategPos)
                                    SortCateg(TempCategPos2).DefVal(SubCategPos) = TempCateg.DefVal(SubCategPos)
                                Next
                                ' Reset after each swap, so the next comparison starts with no
                                ' swap pending.
                                DoSwapCateg = False
                            End If
                        Next
                    Next
                End If
            Else
                ' The category is found from the shown subcategory list rather than from lstCateg,
                ' so the list must still show the category being sorted.
                KategPos = Get_Kateg_Von_UnterKateg(SortCateg)
                If KategPos > -1 Then
                    If UBound(SortCateg(KategPos).SubCateg) > 1 Then
                        ' Both loops stop at UBound - 1, so the "break" marker stays last. UBound
                        ' > 1 means at least two subcategories, the least that can be sorted.
                        For CategPos1 = 0 To UBound(SortCateg(KategPos).SubCateg) - 1
                            ' Example, descending, {"a","c","b","break"} with UBound 3: positions
                            ' 0 to 2 are compared, giving {"c","b","a","break"}.
                            For CategPos2 = CategPos1 + 1 To UBound(SortCateg(KategPos).SubCateg) - 1
                                If SortAsc Then
                                    If StrComp(SortCateg(KategPos).SubCateg(CategPos1), SortCateg(KategPos).SubCateg(CategPos2), CompareMethod.Text) > 0 Then
                                        DoSwapCateg = True
                                        TempCategPos2 = CategPos2
                                    End If
                                Else
                                    If StrComp(SortCateg(KategPos).SubCateg(CategPos1), SortCateg(KategPos).SubCateg(CategPos2), CompareMethod.Text) < 0 Then
                                        DoSwapCateg = True
                                        TempCategPos2 = CategPos2
                                    End If
                                End If
                                ' Swaps one subcategory name and its DefVal through TempCateg's
                                ' single slot, keeping the two arrays aligned.
                                If DoSwapCateg Then
                                    ReDim TempCateg.SubCateg(0)
                                    ReDim TempCateg.DefVal(0)
                                    TempCateg.SubCateg(0) = SortCateg(KategPos).SubCateg(CategPos1)
                                    TempCateg.DefVal(0) = SortCateg(KategPos).DefVal(CategPos1)
                                    SortCateg(KategPos).SubCateg(CategPos1) = SortCateg(KategPos).SubCateg(CategPos2)
                                    SortCateg(KategPos).DefVal(CategPos1) = SortCateg(KategPos).DefVal(CategPos2)
                                    SortCateg(KategPos).SubCateg(CategPos2) = TempCateg.SubCateg(0)
                                    SortCateg(KategPos).DefVal(CategPos2) = TempCateg.DefVal(0)
                                    DoSwapCateg = False
                                End If
                            Next
                        Next
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lstRewAccounts from column 0 of the working table in row order, so each list index
    ''' equals its row index. The selection is lost, so callers set it again afterwards.
    ''' </summary>
    Private Sub Show_RewardPointAccounts()

        Dim I As Integer = -1

        lstRewAccounts.Items.Clear()

        If Not IsNothing(TempTableRewPoints) Then
            If TempTableRewPoints.Rows.Count > 0 Then
                For I = 0 To TempTableRewPoints.Rows.Count - 1
                    ' Adds the cell value itself, and the ListBox shows its text.
                    lstRewAccounts.Items.Add(TempTableRewPoints.Rows(I).Item(0))
                Next
            End If
        End If

    End Sub

#End Region

End Class
