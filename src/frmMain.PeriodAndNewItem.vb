' Handles the main form's help and info buttons, the choice of the period whose items are shown,
' and the input fields for a new income or expense item. Picking a period in cmbShow, typing one
' and pressing Enter, or choosing a date outside the current range recomputes MainStartDate and
' MainEndDate through Determine_StartEndDate. It then refreshes the three item grids with
' Show_Table and, when the evaluation form is open and linked, pushes the same range to it and
' redraws its chart. The new-item fields strip forbidden characters on every text change, show
' placeholder text in gray, and put the placeholder back when left empty. Enter moves focus from
' category to sub-category to remarks or amount, and Enter in the amount field adds the item.
Imports System.Data.OleDb
Imports System.Math
Imports HouseholdAccountingBook.CultureOptions
Imports HouseholdAccountingBook.modi18n


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the help page in the default browser, chosen by language and a version value in the
    ''' query string. German gets its own page, while English and any other language share the
    ''' English page. For "DL" the version value also depends on MainOptions.FullVersion, and any
    ''' other SoftwareType is appended to the query as it is.
    ''' </summary>
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        If SoftwareType = "DL" Then
            If MainOptions.FullVersion Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        System.Diagnostics.Process.Start("http://www.budget-app.example/index.php?os=win&version=DLP")
                    Case "English"
                        System.Diagnostics.Process.Start("http://www.budget-app.example/index_en.php?os=win&version=DLP")
                    Case Else
                        System.Diagnostics.Process.Start("http://www.budget-app.example/index_en.php?os=win&version=DLP")
                End Select
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        System.Diagnostics.Process.Start("http://www.budget-app.example/index.php?os=win&version=DL")
                    Case "English"
                        System.Diagnostics.Process.Start("http://www.budget-app.example/index_en.php?os=win&version=DL")
                    Case Else
                        System.Diagnostics.Process.Start("http://www.budget-app.example/index_en.php?os=win&version=DL")
                End Select
            End If
        Else
            ' Non-DL builds put SoftwareType straight into the query, so a value "X" gives
            ' version=X.
            Select Case MainOptions.Language
                Case "Deutsch"
                    System.Diagnostics.Process.Start("http://www.budget-app.example/index.php?os=win&version=" & SoftwareType)
                Case "English"
                    System.Diagnostics.Process.Start("http://www.budget-app.example/index_en.php?os=win&version=" & SoftwareType)
                Case Else
                    System.Diagnostics.Process.Start("http://www.budget-app.example/index_en.php?os=win&version=" & SoftwareType)
            End Select

        End If
    End Sub

    Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click
        ' Modal dialog. A form shown with ShowDialog is not disposed when it closes, which is why
        ' Dispose follows it.
        Dim i As New frmInfo
        i.ShowDialog()
        i.Dispose()
    End Sub

    Private Sub dtpDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpDate.ValueChanged
        ' The period is recomputed only when the picked date falls outside the current range. It
        ' re-runs the cmbShow handler with its current selection, so the range and all grids are
        ' rebuilt. A date inside the range leaves everything unchanged.
        If dtpDate.Value < MainStartDate Or dtpDate.Value > MainEndDate Then
            'new day must be outside main frame
            'start end date must change
            cmbShow_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Maps the combo index to a period letter for Determine_StartEndDate: 0 "d", 1 "w", 2 "m", 3
    ''' "y", 4 "a", and 5 opens a dialog for a custom range. SelTimeFrame becomes 1 for week, 3 for
    ''' year and 2 for every other choice. Whatever branch runs, the three grids and any linked
    ''' evaluation chart are refreshed afterwards.
    ''' </summary>
    Private Sub cmbShow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbShow.SelectedIndexChanged
        Dim i As New frmStartEndDate
        Dim newrow As DataRow = Nothing

        newrow = TableIntervHist.NewRow

        If cmbShow.SelectedIndex > -1 Then
            If cmbShow.SelectedIndex = 0 Then
                ' Each fixed choice passes a count of 1 with its letter. The Enter handler below
                ' can pass other counts for typed periods.
                Call Determine_StartEndDate(MainStartDate, MainEndDate, 1, "d")
                MainOptions.SelTimeFrame = 2        'change selcted time frame to "month"
            ElseIf cmbShow.SelectedIndex = 1 Then
                Call Determine_StartEndDate(MainStartDate, MainEndDate, 1, "w")
                MainOptions.SelTimeFrame = 1        'change selcted time frame to "week"
            ElseIf cmbShow.SelectedIndex = 2 Then
                Call Determine_StartEndDate(MainStartDate, MainEndDate, 1, "m")
                MainOptions.SelTimeFrame = 2        'change selcted time frame to "month"
            ElseIf cmbShow.SelectedIndex = 3 Then
                Call Determine_StartEndDate(MainStartDate, MainEndDate, 1, "y")
                MainOptions.SelTimeFrame = 3        'change selcted time frame to "year"
            ElseIf cmbShow.SelectedIndex = 4 Then
                Call Determine_StartEndDate(MainStartDate, MainEndDate, 1, "a")
                MainOptions.SelTimeFrame = 2        'change selcted time frame to "month"
            ElseIf cmbShow.SelectedIndex = 5 Then
                ' While RemoteAccess is True the custom dialog is skipped and the range stays as
                ' it is, but the grids below are still redrawn.
                If RemoteAccess = False Then
                    i.ItemStartDate = MainStartDate
                    i.ItemEndDate = MainEndDate
                    i.StartPosition = FormStartPosition.CenterParent
                    i.ShowDialog()

                    ' The dates are read back from the dialog after it closes, so the values it
                    ' holds become the new main range.
                    MainStartDate = i.ItemStartDate
                    MainEndDate = i.ItemEndDate
                    i.Dispose()
                    MainOptions.SelTimeFrame = 2    ' change selcted time frame to "month"
                End If
            End If
        Else
            'no valid selection --> show one month
            Call Determine_StartEndDate(MainStartDate, MainEndDate, 1, "m")
            MainOptions.SelTimeFrame = 2           'change selcted time frame to "month"
        End If

        ' Each call pairs a data table with its view and grid, so all three lists show the new
        ' range together.
        Call Show_Table(TableIncome, TableIncomeView, dgvIncome)
        Call Show_Table(TableExpFix, TableExpFixView, dgvExpFix)
        Call Show_Table(TableExpVar, TableExpVarView, dgvExpVar)

        'Check if evaluation Form is opened --> change dates too
        If IsNothing(FormEvaluation) = False Then
            ' Only when the chart is linked to the table does it follow this range; otherwise it
            ' keeps its own dates.
            If GraphicOptions.LinkGraphToTable Then
                FormEvaluation.StartDate = MainStartDate
                FormEvaluation.EndDate = MainEndDate
                ' RemoteAccess on the evaluation form is True only while its combo selection and
                ' text are set from here, and is reset right after.
                FormEvaluation.RemoteAccess = True
                FormEvaluation.cmbShow.SelectedIndex = cmbShow.SelectedIndex
                FormEvaluation.cmbShow.Text = cmbShow.Text
                FormEvaluation.RemoteAccess = False
                ' Order matters: the evaluation data is updated for the new dates before the
                ' legend and the chart are drawn from it.
                FormEvaluation.Update_EvalData()
                FormEvaluation.ShowLegendEvaluation()
                FormEvaluation.Draw_Chart()
            End If
        End If

    End Sub

    ''' <summary>
    ''' On Enter, the typed text is interpreted by Suggest_TimeFrame. It returns the text to display
    ''' and fills either a combo index or a count plus a period letter. Any other key is left to the
    ''' combo box.
    ''' </summary>
    Private Sub cmbShow_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbShow.KeyPress
        Dim input As String = ""
        Dim retval As String = ""
        Dim interv_sel_combo As Integer = -1
        Dim interv_sel_cal As Integer = -1
        Dim interv_sel_char As String = ""


        If e.KeyChar = ChrW(Keys.Enter) Then

            input = Me.cmbShow.Text
            retval = Suggest_TimeFrame(input, interv_sel_combo, interv_sel_cal, interv_sel_char)

            ' An empty result means the text was not understood, so nothing changes except the
            ' text selection below.
            If retval <> "" Then
                Me.cmbShow.Text = retval
                If interv_sel_combo > -1 Then
                    ' Setting SelectedIndex raises cmbShow_SelectedIndexChanged, which does the
                    ' recomputation and refresh. SelectedIndexChanged fires only when the index
                    ' actually changes, so re-entering the current choice causes no refresh.
                    Me.cmbShow.SelectedIndex = interv_sel_combo
                Else
                    ' Path for typed periods without a combo entry. For example, a count of 3 with
                    ' letter "m" is passed as 3, "m" instead of the fixed count 1.
                    If interv_sel_cal > -1 And interv_sel_char <> "" Then

                        Call Determine_StartEndDate(MainStartDate, MainEndDate, interv_sel_cal, interv_sel_char)
                        Call Show_Table(TableIncome, TableIncomeView, dgvIncome)
                        Call Show_Table(TableExpFix, TableExpFixView, dgvExpFix)
                        Call Show_Table(TableExpVar, TableExpVarView, dgvExpVar)

                        'Check if evaluation Form is opened --> change dates too
                        If IsNothing(FormEvaluation) = False Then
                            If GraphicOptions.LinkGraphToTable Then
                                FormEvaluation.StartDate = MainStartDate
                                FormEvaluation.EndDate = MainEndDate
                                ' Unlike the combo path, only the evaluation form's text is copied
                                ' here. Its SelectedIndex and RemoteAccess are left untouched.
                                FormEvaluation.cmbShow.Text = cmbShow.Text
                                FormEvaluation.Update_EvalData()
                                FormEvaluation.ShowLegendEvaluation()
                                FormEvaluation.Draw_Chart()
                            End If
                        End If
                    End If
                End If
            End If

            ' Selecting all the text lets the next typed period replace it.
            Me.cmbShow.SelectAll()
        End If
    End Sub

    Private Sub tabTableMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabTableMain.SelectedIndexChanged
        ' A tab change resizes the form via SetFormSize(False).
        Call SetFormSize(False)
    End Sub

    ''' <summary>
    ''' Resets the stored column widths to their defaults only for the grid on the visible tab,
    ''' found by tab name. The reward points tab has three columns instead of six. An unmatched tab
    ''' name changes no width, but Set_ColumnWidth still runs.
    ''' </summary>
    Private Sub cmnResetColWidth_Click(sender As Object, e As EventArgs) Handles cmnResetColWidth.Click
        If tabTableMain.SelectedTab.Name = "tabIncome" Then
            MainOptions.ColWidthInc_Categ = DefWidthColCateg
            MainOptions.ColWidthInc_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthInc_Remarks = DefWidthColRemarks
            MainOptions.ColWidthInc_Date = DefWidthColDate
            MainOptions.ColWidthInc_Amount = DefWidthColAmount
            MainOptions.ColWidthInc_Curr = DefWidthColCurr
        ElseIf tabTableMain.SelectedTab.Name = "tabExpFix" Then
            MainOptions.ColWidthExpFix_Categ = DefWidthColCateg
            MainOptions.ColWidthExpFix_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthExpFix_Remarks = DefWidthColRemarks
            MainOptions.ColWidthExpFix_Date = DefWidthColDate
            MainOptions.ColWidthExpFix_Amount = DefWidthColAmount
            MainOptions.ColWidthExpFix_Curr = DefWidthColCurr
        ElseIf tabTableMain.SelectedTab.Name = "tabExpVar" Then
            MainOptions.ColWidthExpVar_Categ = DefWidthColCateg
            MainOptions.ColWidthExpVar_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthExpVar_Remarks = DefWidthColRemarks
            MainOptions.ColWidthExpVar_Date = DefWidthColDate
            MainOptions.ColWidthExpVar_Amount = DefWidthColAmount
            MainOptions.ColWidthExpVar_Curr = DefWidthColCurr
        ElseIf tabTableMain.SelectedTab.Name = "tabRewPoints" Then
            MainOptions.ColWidthRewName = DefWidthColRewName
            MainOptions.ColWidthRewBalance = DefWidthColRewBalance
            MainOptions.ColWidthRewLink = DefWidthColRewLink

        End If

        ' new size for columns

        Call Set_ColumnWidth()

    End Sub

    ''' <summary>
    ''' The income, fixed and variable radio buttons all reload categories and then sub-categories,
    ''' in that order. CheckedChanged fires for the button that loses its check as well as the one
    ''' that gains it, so one switch runs this reload twice.
    ''' </summary>
    Private Sub rdbIncome_CheckedChanged(sender As Object, e As EventArgs) Handles rdbIncome.CheckedChanged
        Call Set_Categories()
        Call Set_SubCategories()
    End Sub

    Private Sub rdbExpFix_CheckedChanged(sender As Object, e As EventArgs) Handles rdbExpFix.CheckedChanged
        Call Set_Categories()
        Call Set_SubCategories()
    End Sub

    Private Sub rdbExpVar_CheckedChanged(sender As Object, e As EventArgs) Handles rdbExpVar.CheckedChanged
        Call Set_Categories()
        Call Set_SubCategories()
    End Sub

    ''' <summary>
    ''' With SaveDefaultIncExp on, the default amount is looked up in the category data for
    ''' whichever item type is checked. The sub-category list is refilled first.
    ''' </summary>
    Private Sub cmbCategory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCategory.SelectedIndexChanged
        Call Set_SubCategories()
        If MainOptions.SaveDefaultIncExp Then
            'get default amount
            If rdbIncome.Checked Then
                Call Show_DefaultAmount(CategInc)
            ElseIf rdbExpFix.Checked Then
                Call Show_DefaultAmount(CategExpFix)
            ElseIf rdbExpVar.Checked Then
                Call Show_DefaultAmount(CategExpVar)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the sub-category field instead of leaving the key to the combo box.
    ''' </summary>
    Private Sub cmbCategory_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbCategory.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.cmbSubCategory.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Strips ";", "&lt;", "&gt;", "," and tab from the typed text. The caret position goes through
    ''' Kontr_TextBox_PreventChar together with the text and is restored after Text is reassigned,
    ''' because assigning Text moves the caret.
    ''' </summary>
    Private Sub cmbCategory_TextChanged(sender As Object, e As EventArgs) Handles cmbCategory.TextChanged

        Dim k_pos As Integer
        Dim value As String
        Dim str_array(4) As String

        str_array(0) = ";"
        str_array(1) = "<"
        str_array(2) = ">"
        str_array(3) = ","
        str_array(4) = ChrW(Keys.Tab)

        k_pos = Me.cmbCategory.SelectionStart
        value = Me.cmbCategory.Text
        Call Kontr_TextBox_PreventChar(value, k_pos, str_array)
        Me.cmbCategory.Text = value
        Me.cmbCategory.SelectionStart = k_pos

        ' Text matching a placeholder variant is shown gray, compared in lower case. "category..."
        ' is tested with Contains, so any text holding it, such as "my category...", is also gray.
        If MainOptions.Language = "Deutsch" Then
            If Me.cmbCategory.Text.ToLower = "kategorie" Or Me.cmbCategory.Text.ToLower.Contains("kategorie...") Or Me.cmbCategory.Text.ToLower = "kategorie." Or Me.cmbCategory.Text.ToLower = "kategorie.." Then
                Me.cmbCategory.ForeColor = Color.Gray
            Else
                Me.cmbCategory.ForeColor = Color.Black
            End If
        Else
            If Me.cmbCategory.Text.ToLower = "category" Or Me.cmbCategory.Text.ToLower.Contains("category...") Or Me.cmbCategory.Text.ToLower = "category." Or Me.cmbCategory.Text.ToLower = "category.." Then
                Me.cmbCategory.ForeColor = Color.Gray
            Else
                Me.cmbCategory.ForeColor = Color.Black
            End If

        End If
    End Sub

    ''' <summary>
    ''' Forces black while the list is open, so items picked from it do not inherit the
    ''' placeholder's gray.
    ''' </summary>
    Private Sub cmbCategory_DropDown(sender As Object, e As EventArgs) Handles cmbCategory.DropDown
        Me.cmbCategory.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' On leaving, empty or whitespace-only text becomes the placeholder of the current language.
    ''' Any placeholder variant in either language is rewritten to the current language's form and
    ''' grayed, so "kategorie." typed with English selected becomes "Category...".
    ''' </summary>
    Private Sub cmbCategory_LostFocus(sender As Object, e As EventArgs) Handles cmbCategory.LostFocus

        If Me.cmbCategory.Text.Trim = "" Then
            If MainOptions.Language = "Deutsch" Then
                Me.cmbCategory.Text = "Kategorie..."
            Else
                Me.cmbCategory.Text = "Category..."
            End If
        Else
            If Me.cmbCategory.Text.ToLower = "kategorie" Or Me.cmbCategory.Text.ToLower = "category" Or Me.cmbCategory.Text.ToLower = "kategorie." Or Me.cmbCategory.Text.ToLower = "category." Or Me.cmbCategory.Text.ToLower = "kategorie.." Or Me.cmbCategory.Text.ToLower = "category.." Or Me.cmbCategory.Text.ToLower.Contains("kategorie...") Or Me.cmbCategory.Text.ToLower.Contains("category...") Then
                If MainOptions.Language = "Deutsch" Then
                    Me.cmbCategory.Text = "Kategorie..."
                Else
                    Me.cmbCategory.Text = "Category..."
                End If
                Me.cmbCategory.ForeColor = Color.Gray
            Else
                Me.cmbCategory.ForeColor = Color.Black
            End If
        End If
    End Sub

    ''' <summary>
    ''' When MainOptions.Remarks is off, Enter skips the remarks field and goes straight to the
    ''' amount.
    ''' </summary>
    Private Sub cmbSubCategory_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbSubCategory.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If MainOptions.Remarks Then
                Me.txtNewItemRemarks.Focus()
            Else
                Me.txtNewItemAmount.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same character filter and caret restore as the category field.
    ''' </summary>
    Private Sub cmbSubCategory_TextChanged(sender As Object, e As EventArgs) Handles cmbSubCategory.TextChanged

        Dim k_pos As Integer
        Dim value As String
        Dim str_array(4) As String

        str_array(0) = ";"
        str_array(1) = "<"
        str_array(2) = ">"
        str_array(3) = ","
        str_array(4) = ChrW(Keys.Tab)

        k_pos = Me.cmbSubCategory.SelectionStart
        value = Me.cmbSubCategory.Text
        Call Kontr_TextBox_PreventChar(value, k_pos, str_array)
        Me.cmbSubCategory.Text = value
        Me.cmbSubCategory.SelectionStart = k_pos

        If MainOptions.Language = "Deutsch" Then
            If Me.cmbSubCategory.Text.ToLower = "unterkategorie" Or Me.cmbSubCategory.Text.ToLower.Contains("unterkategorie...") Or Me.cmbSubCategory.Text.ToLower = "unterkategorie." Or Me.cmbSubCategory.Text.ToLower = "unterkategorie.." Then
                Me.cmbSubCategory.ForeColor = Color.Gray
            Else
                Me.cmbSubCategory.ForeColor = Color.Black
            End If
        Else
            ' English mode accepts three spellings ("sub-category", "sub category", "subcategory")
            ' as placeholder forms, each with zero, one or two dots, or containing three dots.
            If Me.cmbSubCategory.Text.ToLower = "sub-category" Or Me.cmbSubCategory.Text.ToLower.Contains("sub-category...") Or Me.cmbSubCategory.Text.ToLower = "sub-category." Or Me.cmbSubCategory.Text.ToLower = "sub-category.." Or Me.cmbSubCategory.Text.ToLower = "sub category" Or Me.cmbSubCategory.Text.ToLower.Contains("sub category...") Or Me.cmbSubCategory.Text.ToLower = "sub category." Or Me.cmbSubCategory.Text.ToLower = "sub category.." Or Me.cmbSubCategory.Text.ToLower = "subcategory" Or Me.cmbSubCategory.Text.ToLower.Contains("subcategory...") Or Me.cmbSubCategory.Text.ToLower = "subcategory." Or Me.cmbSubCategory.Text.ToLower = "subcategory.." Then
                Me.cmbSubCategory.ForeColor = Color.Gray
            Else
                Me.cmbSubCategory.ForeColor = Color.Black
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike the category field, no color is set here. Assigning a changed Text raises the
    ''' TextChanged handler above, which grays the placeholder.
    ''' </summary>
    Private Sub cmbSubCategory_LostFocus(sender As Object, e As EventArgs) Handles cmbSubCategory.LostFocus
        If Me.cmbSubCategory.Text.Trim = "" Then
            If MainOptions.Language = "Deutsch" Then
                Me.cmbSubCategory.Text = "Unterkategorie..."
            Else
                Me.cmbSubCategory.Text = "Sub category..."
            End If
        Else
            If Me.cmbSubCategory.Text.ToLower = "unterkategorie" Or Me.cmbSubCategory.Text.ToLower = "unterkategorie." Or Me.cmbSubCategory.Text.ToLower = "unterkategorie.." Or Me.cmbSubCategory.Text.ToLower.Contains("unterkategorie...") Or Me.cmbSubCategory.Text.ToLower = "sub-category" Or Me.cmbSubCategory.Text.ToLower = "sub-category." Or Me.cmbSubCategory.Text.ToLower = "sub-category.." Or Me.cmbSubCategory.Text.ToLower.Contains("sub-category...") Or Me.cmbSubCategory.Text.ToLower = "sub category" Or Me.cmbSubCategory.Text.ToLower = "sub category." Or Me.cmbSubCategory.Text.ToLower = "sub category.." Or Me.cmbSubCategory.Text.ToLower.Contains("sub category...") Or Me.cmbSubCategory.Text.ToLower = "subcategory" Or Me.cmbSubCategory.Text.ToLower = "subcategory." Or Me.cmbSubCategory.Text.ToLower = "subcategory.." Or Me.cmbSubCategory.Text.ToLower.Contains("subcategory...") Then
                If MainOptions.Language = "Deutsch" Then
                    Me.cmbSubCategory.Text = "Unterkategorie..."
                Else
                    Me.cmbSubCategory.Text = "Sub category..."
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Changing only the sub-category also refreshes the default amount, using the same lookup by
    ''' checked item type as the category handler.
    ''' </summary>
    Private Sub cmbSubCategory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSubCategory.SelectedIndexChanged
        If MainOptions.SaveDefaultIncExp Then
            'get default amount
            If rdbIncome.Checked Then
                Call Show_DefaultAmount(CategInc)
            ElseIf rdbExpFix.Checked Then
                Call Show_DefaultAmount(CategExpFix)
            ElseIf rdbExpVar.Checked Then
                Call Show_DefaultAmount(CategExpVar)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking selects all the text, so typing replaces a placeholder instead of appending to it.
    ''' </summary>
    Private Sub txtNewItemRemarks_Click(sender As Object, e As EventArgs) Handles txtNewItemRemarks.Click
        txtNewItemRemarks.SelectAll()
    End Sub


    ''' <summary>
    ''' Same character filter, caret restore and gray placeholder handling as the category fields,
    ''' for the words "bemerkungen" and "remarks".
    ''' </summary>
    Private Sub txtNewItemRemarks_TextChanged(sender As Object, e As EventArgs) Handles txtNewItemRemarks.TextChanged

        Dim k_pos As Integer
        Dim value As String
        Dim str_array(4) As String

        str_array(0) = ";"
        str_array(1) = "<"
        str_array(2) = ">"
        str_array(3) = ","
        str_array(4) = ChrW(Keys.Tab)

        k_pos = Me.txtNewItemRemarks.SelectionStart
        value = Me.txtNewItemRemarks.Text
        Call Kontr_TextBox_PreventChar(value, k_pos, str_array)
        Me.txtNewItemRemarks.Text = value
        Me.txtNewItemRemarks.SelectionStart = k_pos

        If MainOptions.Language = "Deutsch" Then
            If Me.txtNewItemRemarks.Text.ToLower = "bemerkungen" Or Me.txtNewItemRemarks.Text.ToLower.Contains("bemerkungen...") Or Me.txtNewItemRemarks.Text.ToLower = "bemerkungen." Or Me.txtNewItemRemarks.Text.ToLower = "bemerkungen.." Then
                Me.txtNewItemRemarks.ForeColor = Color.Gray
            Else
                Me.txtNewItemRemarks.ForeColor = Color.Black
            End If
        Else
            If Me.txtNewItemRemarks.Text.ToLower = "remarks" Or Me.txtNewItemRemarks.Text.ToLower.Contains("remarks...") Or Me.txtNewItemRemarks.Text.ToLower = "remarks." Or Me.txtNewItemRemarks.Text.ToLower = "remarks.." Then
                Me.txtNewItemRemarks.ForeColor = Color.Gray
            Else
                Me.txtNewItemRemarks.ForeColor = Color.Black
            End If

        End If
    End Sub


    Private Sub txtNewItemRemarks_LostFocus(sender As Object, e As EventArgs) Handles txtNewItemRemarks.LostFocus
        If Me.txtNewItemRemarks.Text.Trim = "" Then
            If MainOptions.Language = "Deutsch" Then
                Me.txtNewItemRemarks.Text = "Bemerkungen..."
            Else
                Me.txtNewItemRemarks.Text = "Remarks..."
            End If
        Else
            ' Placeholder variants are rewritten only when MainOptions.Remarks is on. They are
            ' compared after trimming, so " remarks " is also turned into the current language's
            ' placeholder.
            If MainOptions.Remarks Then
                If Me.txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen" Or Me.txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen." Or Me.txtNewItemRemarks.Text.Trim.ToLower = "bemerkungen.." Or Me.txtNewItemRemarks.Text.ToLower.Contains("bemerkungen...") Or Me.txtNewItemRemarks.Text.Trim.ToLower = "remarks" Or Me.txtNewItemRemarks.Text.Trim.ToLower = "remarks." Or Me.txtNewItemRemarks.Text.Trim.ToLower = "remarks.." Or Me.txtNewItemRemarks.Text.ToLower.Contains("remarks...") Then
                    If MainOptions.Language = "Deutsch" Then
                        Me.txtNewItemRemarks.Text = "Bemerkungen..."
                    Else
                        Me.txtNewItemRemarks.Text = "Remarks..."
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Kontr_TextBox_Zahl filters the amount text, and the caret position is carried through it and
    ''' restored after the text is reassigned, as in the text fields above.
    ''' </summary>
    Private Sub txtNewItemAmount_TextChanged(sender As Object, e As EventArgs) Handles txtNewItemAmount.TextChanged

        Dim k_pos As Integer
        Dim value As String

        k_pos = Me.txtNewItemAmount.SelectionStart
        value = Me.txtNewItemAmount.Text
        Call Kontr_TextBox_Zahl(value, k_pos)
        Me.txtNewItemAmount.Text = value
        Me.txtNewItemAmount.SelectionStart = k_pos
    End Sub

    ''' <summary>
    ''' Clicking selects the whole amount so a new number replaces it.
    ''' </summary>
    Private Sub txtNewItemAmount_Click(sender As Object, e As EventArgs) Handles txtNewItemAmount.Click
        txtNewItemAmount.SelectAll()
    End Sub

    Private Sub txtNewItemAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNewItemAmount.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Enter submits the new item by calling the add button's click handler directly, with
            ' the KeyPressEventArgs passed on as its EventArgs.
            btnAddIncExp_Click(sender, e)
        End If
    End Sub
End Class
