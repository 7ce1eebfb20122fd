' Main window of a household budget program that loads all settings, categories, data tables and
' reward points on startup, restores the window layout, and writes everything back when the form
' closes. Load fills shared state (MainOptions, the income and expense tables, the carry-over
' tables), and the later handlers read and refresh that state. Shown runs after Load to apply
' carry-overs. The toolbar handlers open dialogs and then redraw the grids those dialogs may have
' changed. A search box walks the income, fixed expense, variable expense and reward-point grids
' in turn, keeping its position in SearchTableIdx and SearchItemIdx between Enter presses.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim frmPassWord As New frmPassWord
        ' This is set before any of the loading calls below, so code run by them that refers to
        ' FormMain already finds this instance.
        FormMain = Me  'Muss hier eingeschrieben werden!
        RemoteAccess = False

        Create_Folders()
        ' Main options are read before anything else because nearly every later step reads
        ' MainOptions, including the window size, language, tab and password settings.
        MainOptions_Read(HomePath & "HB90MainOpt.hb")
        GraphicOptions_ReadIn(HomePath & "HB90GraphicOptions.hb")
        ReadIn_IntervalHistory()
        ' dtpDate_ValueChanged below runs cmbShow_SelectedIndexChanged, which overwrites the saved
        ' time frame before it is read.
        Dim SavedTimeFrame = MainOptions.SelTimeFrame
        dtpDate.Value = Today
        Me.Location = New System.Drawing.Point(CInt(MainOptions.StartPosX), CInt(MainOptions.StartPosY))
        ' Width and height are checked separately, and the window is maximized if either saved
        ' value does not fit. For example, on a 1920-pixel-wide working area a saved width of 2000
        ' maximizes the window, even if the saved height fits.
        If My.Computer.Screen.WorkingArea.Size.Width > MainOptions.StartWidth Then
            Me.Width = CInt(MainOptions.StartWidth)
        Else
            Me.WindowState = FormWindowState.Maximized
        End If
        If My.Computer.Screen.WorkingArea.Size.Height > MainOptions.StartHeight Then
            Me.Height = CInt(MainOptions.StartHeight)
        Else
            Me.WindowState = FormWindowState.Maximized
        End If
        ' The full-screen option overrides both size checks.
        If MainOptions.IsFullScreen Then Me.WindowState = FormWindowState.Maximized
        ReadIn_Currencies()
        SetCurrencyMain()
        SetLanguageMain()
        Categ_Initialize()
        ' Each of the three category lists is read from its own file into its own collection, and
        ' the same file names are used by Categ_Write on close.
        Categ_ReadIn(CategInc, HomePath & "KategEin.hb")
        Categ_ReadIn(CategExpFix, HomePath & "KategAusFix.hb")
        Categ_ReadIn(CategExpVar, HomePath & "KategAusVar.hb")
        HBData_Read(HomePath)
        rdbIncome.Select()
        ' .NET checks the radio button when it gets the focus as the form is shown; Mono does not.
        rdbIncome.Checked = True
        ' Restores the time frame that was saved before dtpDate was set, which triggers the grid
        ' filtering for that period.
        cmbShow.SelectedIndex = CInt(SavedTimeFrame)
        Show_Table(TableIncome, TableIncomeView, dgvIncome)
        Show_Table(TableExpFix, TableExpFixView, dgvExpFix)
        Show_Table(TableExpVar, TableExpVarView, dgvExpVar)
        Set_Categories()
        Set_SubCategories()
        If MainOptions.ShowRewardPoints = False Then
            'Index Reihenfolge in Tabelle: Einnahmen, Fix, Var, RewPoints
            tabTableMain.TabPages.Remove(tabRewPoints)
        End If
        ' Restores the last active tab by name. A saved reward-points tab is only honoured when
        ' that tab is still present, and any unknown name falls back to the income tab.
        If MainOptions.SelectedTab = "tabExpFix" Then
            tabTableMain.SelectedTab = tabTableMain.TabPages("tabExpFix")
        ElseIf MainOptions.SelectedTab = "tabExpVar" Then
            tabTableMain.SelectedTab = tabTableMain.TabPages("tabExpVar")
        ElseIf MainOptions.SelectedTab = "tabRewPoints" Then
            If MainOptions.ShowRewardPoints Then
                tabTableMain.SelectedTab = tabTableMain.TabPages("tabRewPoints")
            Else
                tabTableMain.SelectedTab = tabTableMain.TabPages("tabIncome")
            End If
        Else
            tabTableMain.SelectedTab = tabTableMain.TabPages("tabIncome")
        End If

        Read_HBRewPoints(HomePath & "HBDaten\RewardPoints.csv")
        Show_Table_RewardPoints()

        ' The FormClosed handler is detached before closing so that a failed password check ends
        ' the program without running the save routine. At this point the carry-over tables have
        ' not been read yet.
        If MainOptions.PasswordActive = True Then
            frmPassWord.ShowDialog()
            If frmPassWord.CheckPassed = False Then
                RemoveHandler FormClosed, AddressOf frmMain_FormClosed
                Me.Close()
                Exit Sub
            End If
        End If

        'Übeträge findet in frmCarryOver statt!
        Read_CarryOverIncExpFix(TableCarryOverIncome, HomePath & "HBDaten\CarryOverInc_90.csv")
        Read_CarryOverIncExpFix(TableCarryOverExpFix, HomePath & "HBDaten\CarryOverExpFix_90.csv")

        ' A table index of -1 tells the search to start on the currently selected tab.
        SearchTableIdx = -1
        SearchItemIdx = -1
        btnSearchNext.Visible = False
        SetFormSize(False)
        SetFullVersion_Main()
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dim InFullPath As Boolean = False

        ' Save column width percentage values and store colum values default
        ' values, if a previous save occured with a malfunction
        If dgvIncome.ColumnCount = 7 And dgvIncome.Size.Width > 0 Then
            MainOptions.ColWidthInc_Categ = dgvIncome.Columns(1).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_SubCateg = dgvIncome.Columns(2).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_Remarks = dgvIncome.Columns(3).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_Date = dgvIncome.Columns(4).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_Amount = dgvIncome.Columns(5).Width / dgvIncome.Size.Width
            MainOptions.ColWidthInc_Curr = dgvIncome.Columns(6).Width / dgvIncome.Size.Width
        Else
            MainOptions.ColWidthInc_Categ = DefWidthColCateg
            MainOptions.ColWidthInc_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthInc_Remarks = DefWidthColRemarks
            MainOptions.ColWidthInc_Date = DefWidthColDate
            MainOptions.ColWidthInc_Amount = DefWidthColAmount
            MainOptions.ColWidthInc_Curr = DefWidthColCurr
        End If

        ' Same ratio rule for the fixed-expense grid.
        If dgvExpFix.ColumnCount = 7 And dgvExpFix.Size.Width > 0 Then
            MainOptions.ColWidthExpFix_Categ = dgvExpFix.Columns(1).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_SubCateg = dgvExpFix.Columns(2).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_Remarks = dgvExpFix.Columns(3).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_Date = dgvExpFix.Columns(4).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_Amount = dgvExpFix.Columns(5).Width / dgvExpFix.Size.Width
            MainOptions.ColWidthExpFix_Curr = dgvExpFix.Columns(6).Width / dgvExpFix.Size.Width
        Else
            MainOptions.ColWidthExpFix_Categ = DefWidthColCateg
            MainOptions.ColWidthExpFix_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthExpFix_Remarks = DefWidthColRemarks
            MainOptions.ColWidthExpFix_Date = DefWidthColDate
            MainOptions.ColWidthExpFix_Amount = DefWidthColAmount
            MainOptions.ColWidthExpFix_Curr = DefWidthColCurr
        End If

        ' Same ratio rule for the variable-expense grid.
        If dgvExpVar.ColumnCount = 7 And dgvExpVar.Size.Width > 0 Then
            MainOptions.ColWidthExpVar_Categ = dgvExpVar.Columns(1).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_SubCateg = dgvExpVar.Columns(2).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_Remarks = dgvExpVar.Columns(3).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_Date = dgvExpVar.Columns(4).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_Amount = dgvExpVar.Columns(5).Width / dgvExpVar.Size.Width
            MainOptions.ColWidthExpVar_Curr = dgvExpVar.Columns(6).Width / dgvExpVar.Size.Width
        Else
            MainOptions.ColWidthExpVar_Categ = DefWidthColCateg
            MainOptions.ColWidthExpVar_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthExpVar_Remarks = DefWidthColRemarks
            MainOptions.ColWidthExpVar_Date = DefWidthColDate
            MainOptions.ColWidthExpVar_Amount = DefWidthColAmount
            MainOptions.ColWidthExpVar_Curr = DefWidthColCurr
        End If

        ' A tab count of 4 means the reward-points tab is present. When it is hidden, or its grid
        ' does not have 3 columns, the previously stored ratios are kept unchanged rather than
        ' reset to defaults.
        If tabTableMain.TabCount = 4 And dgvRewPoints.Size.Width > 0 Then
            If dgvRewPoints.ColumnCount = 3 Then
                MainOptions.ColWidthRewName = dgvRewPoints.Columns(0).Width / dgvRewPoints.Size.Width
                MainOptions.ColWidthRewBalance = dgvRewPoints.Columns(1).Width / dgvRewPoints.Size.Width
                MainOptions.ColWidthRewLink = dgvRewPoints.Columns(2).Width / dgvRewPoints.Size.Width
            End If
        End If

        ' Every file written here is read by frmMain_Load under the same name, so a name changed
        ' in one handler must be changed in the other.
        MainOptions_Write(HomePath & "HB90MainOpt.hb")
        GraphicOptions_Write(HomePath & "HB90GraphicOptions.hb")
        Write_Currencies()
        Categ_Write(CategInc, HomePath & "KategEin.hb")
        Categ_Write(CategExpFix, HomePath & "KategAusFix.hb")
        Categ_Write(CategExpVar, HomePath & "KategAusVar.hb")
        Write_CSV(TableIncome, HomePath & "HBDaten\DataIncome_90.csv", ";", InFullPath)
        Write_CSV(TableExpFix, HomePath & "HBDaten\DataExpFix_90.csv", ";", InFullPath)
        Write_CSV(TableExpVar, HomePath & "HBDaten\DataExpVar_90.csv", ";", InFullPath)
        Write_CSV(TableRewPoints, HomePath & "HBDaten\RewardPoints.csv", ";", InFullPath)
        Write_IntervalHistory()

        'Übeträge findet in frmCarryOver statt!
        Write_CSV(TableCarryOverIncome, HomePath & "HBDaten\CarryOverInc_90.csv", ";", InFullPath)
        Write_CSV(TableCarryOverExpFix, HomePath & "HBDaten\CarryOverExpFix_90.csv", ";", InFullPath)
    End Sub

    ''' <summary>
    ''' The layout is recomputed on every resize, including the one caused when Load sets the size.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetFormSize(False)
    End Sub

    ''' <summary>
    ''' Carry-overs are handled here rather than in Load so that the carry-over dialog opens over a
    ''' main window that is already visible.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim frmCarryOver As New frmCarryOver
        If MainOptions.CarryOverInc = True Or MainOptions.CarryOverExpFix = True Then
            If MainOptions.CarryOverInc = True Then
                ' Determine_CarryOver fills the current carry-over table from the stored
                ' carry-over definitions and the matching data table, and it runs only for the
                ' kinds enabled in the options.
                Determine_CarryOver(TableCarryOverIncCurrent, TableCarryOverIncome, TableIncome)
            End If
            If MainOptions.CarryOverExpFix = True Then
                Determine_CarryOver(TableCarryOverExpFixCurrent, TableCarryOverExpFix, TableExpFix)
            End If
            If IsNothing(TableCarryOverIncCurrent) = False Or IsNothing(TableCarryOverExpFixCurrent) = False Then
                ' The dialog opens only when at least one carry-over entry is due. Afterwards only
                ' the income and fixed-expense grids are redrawn, because these are the only
                ' tables that take part in carry-over.
                If TableCarryOverIncCurrent.Rows.Count > 0 Or TableCarryOverExpFixCurrent.Rows.Count > 0 Then
                    frmCarryOver.ShowDialog()
                    Show_Table(TableIncome, TableIncomeView, dgvIncome)
                    Show_Table(TableExpFix, TableExpFixView, dgvExpFix)
                End If
            End If
        End If
    End Sub

    Private Sub tabMenuMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabMenuMain.SelectedIndexChanged
        SetFormSize(False)
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim frmPrintMain As New frmPrintMain
        ' The dialog receives the displayed time frame text and the current period bounds, so it
        ' works on the same range as the main grids.
        frmPrintMain.TimeFrame = cmbShow.Text
        frmPrintMain.StartDate = MainStartDate
        frmPrintMain.EndDate = MainEndDate
        frmPrintMain.ShowDialog()
        ' The full-version state is reapplied to the main window after the dialog closes.
        SetFullVersion_Main()
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim frmExport As New frmExport
        ' Export receives the same time frame and date range as printing.
        frmExport.TimeFrame = cmbShow.Text
        frmExport.StartDate = MainStartDate
        frmExport.EndDate = MainEndDate
        frmExport.ShowDialog()
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim frmImport As New frmImport
        frmImport.ShowDialog()
        ' An import can replace data, categories, currencies and options, so all grids, both
        ' category lists and the currency display are rebuilt afterwards.
        Show_Table(TableIncome, TableIncomeView, dgvIncome)
        Show_Table(TableExpFix, TableExpFixView, dgvExpFix)
        Show_Table(TableExpVar, TableExpVarView, dgvExpVar)
        ' Three pages means the reward-points tab is hidden. Adding it back places it last, which
        ' keeps the income, fixed, variable, rewards index order that the search depends on.
        If MainOptions.ShowRewardPoints = False And tabTableMain.TabPages.Count > 3 Then
            tabTableMain.TabPages.Remove(tabRewPoints)
        ElseIf MainOptions.ShowRewardPoints And tabTableMain.TabPages.Count = 3 Then
            tabTableMain.TabPages.Add(tabRewPoints)
        End If
        Show_Table_RewardPoints()
        Set_Categories()
        Set_SubCategories()
        SetCurrencyMain()
        MainOptions.PasswordActive = False  're-set
    End Sub

    Private Sub btnRegister_Click(sender As Object, e As EventArgs) Handles btnRegister.Click
        Try
            ' The language only selects the language parameter of the registration page. Any
            ' unknown language gets the English page.
            Select Case MainOptions.Language
                Case "Deutsch"
                    System.Diagnostics.Process.Start("http://www.software-vendor.example/php/registration/register.php?softw=HB&lan=de")
                Case "English"
                    System.Diagnostics.Process.Start("http://www.software-vendor.example/php/registration/register.php?softw=HB&lan=en")
                Case Else
                    System.Diagnostics.Process.Start("http://www.software-vendor.example/php/registration/register.php?softw=HB&lan=en")
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, MsgTitle)
        End Try
    End Sub

    Private Sub btnFullVersion_Click(sender As Object, e As EventArgs) Handles btnFullVersion.Click
        Dim frmFullVersion As New frmFullVersion
        frmFullVersion.ShowDialog()
        SetFullVersion_Main()
    End Sub

    Private Sub txtSearch_Click(sender As Object, e As EventArgs) Handles txtSearch.Click
        ' Selecting the whole text on click lets a new search term replace the placeholder or the
        ' previous term in one go.
        txtSearch.SelectAll()
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        ' Gray marks placeholder text. The match ignores case and accepts the word with zero to
        ' two dots, or any text that contains the word followed by three dots.
        If MainOptions.Language = "Deutsch" Then
            If txtSearch.Text.ToLower = "suchen" Or txtSearch.Text.ToLower.Contains("suchen...") Or txtSearch.Text.ToLower = "suchen." Or txtSearch.Text.ToLower = "suchen.." Then
                txtSearch.ForeColor = Color.Gray
            Else
                txtSearch.ForeColor = Color.Black
            End If
        Else
            If txtSearch.Text.ToLower = "search" Or txtSearch.Text.ToLower.Contains("search...") Or txtSearch.Text.ToLower = "search." Or txtSearch.Text.ToLower = "search.." Then
                txtSearch.ForeColor = Color.Gray
            Else
                txtSearch.ForeColor = Color.Black
            End If
        End If
        ' Any edit resets the search position, so the next Enter starts again from the current tab
        ' instead of continuing an old search.
        SearchTableIdx = -1
        SearchItemIdx = -1
    End Sub

    Private Sub txtSearch_LostFocus(sender As Object, e As EventArgs) Handles txtSearch.LostFocus
        ' Empty or whitespace-only text is replaced by the placeholder in the current language.
        If txtSearch.Text.Trim = "" Then
            If MainOptions.Language = "Deutsch" Then
                txtSearch.Text = "Suchen..."
            Else
                txtSearch.Text = "Search..."
            End If
        Else
            ' Both the German and the English placeholder variants are recognised regardless of
            ' the current language, so a placeholder left from the other language is replaced by
            ' the current one.
            If txtSearch.Text.Trim.ToLower = "suchen" Or txtSearch.Text.Trim.ToLower = "suchen." Or txtSearch.Text.Trim.ToLower = "suchen.." Or txtSearch.Text.ToLower.Contains("suchen...") Or txtSearch.Text.Trim.ToLower = "search" Or txtSearch.Text.Trim.ToLower = "search." Or txtSearch.Text.Trim.ToLower = "search.." Or txtSearch.Text.ToLower.Contains("search...") Then
                If MainOptions.Language = "Deutsch" Then
                    txtSearch.Text = "Suchen..."
                Else
                    txtSearch.Text = "Search..."
                End If
            End If
        End If
        SearchTableIdx = -1
        SearchItemIdx = -1
        ' Leaving the box ends the current search, so the continue button is hidden.
        btnSearchNext.Visible = False
    End Sub

    Private Sub txtSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSearch.KeyPress
        ' Only Enter starts or continues a search. SearchTableIdx is 0 to 3 for a table with a
        ' previous hit, -1 for a new search from the selected tab, and -2 after a pass ran past
        ' the last table.
        If e.KeyChar = Chr(13) Then
            Dim i, SearchTableIdxLoc, SearchItemIdxLoc As Integer

            If SearchTableIdx < 0 Then
                ' For -2 the outer branch is still taken and the inner test fails, so
                ' SearchTableIdxLoc keeps its initial 0 and the search wraps around to the income
                ' grid.
                If SearchTableIdx = -1 Then
                    If tabTableMain.SelectedTab.Name = "tabIncome" Then
                        SearchTableIdxLoc = 0
                    ElseIf tabTableMain.SelectedTab.Name = "tabExpFix" Then
                        SearchTableIdxLoc = 1
                    ElseIf tabTableMain.SelectedTab.Name = "tabExpVar" Then
                        SearchTableIdxLoc = 2
                    Else
                        ' Reached for the reward-points tab. If that tab is hidden, the search
                        ' starts at the income grid.
                        If MainOptions.ShowRewardPoints Then
                            SearchTableIdxLoc = 3
                        Else
                            SearchTableIdxLoc = 0
                        End If
                    End If
                End If
            ElseIf SearchTableIdx = -2 Then
                SearchTableIdxLoc = 0
            Else
                SearchTableIdxLoc = SearchTableIdx
            End If
            ' The search continues after the row of the previous hit. A value of -1 means the
            ' search starts at the top of the grid.
            SearchItemIdxLoc = SearchItemIdx

            Do
                ' The search runs past the last table at index 4 when reward points are shown and
                ' at index 3 otherwise. This stores -2 so that the next Enter wraps around to
                ' income. For example, a search that starts on the variable-expense tab with
                ' rewards hidden checks table 2 and then stops at 3.
                If MainOptions.ShowRewardPoints Then
                    If SearchTableIdxLoc = 4 Then
                        SearchTableIdx = -2
                        SearchItemIdx = -1
                        Exit Do
                    End If
                Else
                    If SearchTableIdxLoc = 3 Then
                        SearchTableIdx = -2
                        SearchItemIdx = -1
                        Exit Do
                    End If
                End If

                ' After the call, SearchItemIdxLoc is read as the row that matched, and -1 means
                ' the table has no further match.
                If SearchTableIdxLoc = 0 Then
                    SearchGridView(dgvIncome, SearchItemIdxLoc, txtSearch.Text)
                ElseIf SearchTableIdxLoc = 1 Then
                    SearchGridView(dgvExpFix, SearchItemIdxLoc, txtSearch.Text)
                ElseIf SearchTableIdxLoc = 2 Then
                    SearchGridView(dgvExpVar, SearchItemIdxLoc, txtSearch.Text)
                ElseIf SearchTableIdxLoc = 3 Then
                    If MainOptions.ShowRewardPoints Then
                        SearchGridView(dgvRewPoints, SearchItemIdxLoc, txtSearch.Text)
                    Else
                        SearchTableIdx = -1
                        SearchItemIdx = -1
                        Exit Do
                    End If
                End If

                ' On a hit, the matching tab is activated, all rows in its grid are deselected,
                ' and the hit row is selected if it is still within the row count.
                If SearchItemIdxLoc > -1 Then
                    If SearchTableIdxLoc = 0 Then
                        tabTableMain.SelectedTab = tabTableMain.TabPages("tabIncome")
                        If dgvIncome.RowCount > 0 Then
                            For i = 0 To dgvIncome.RowCount - 1
                                dgvIncome.Rows(i).Selected = False
                            Next i
                        End If
                        If SearchItemIdxLoc <= dgvIncome.RowCount - 1 Then
                            dgvIncome.Rows(SearchItemIdxLoc).Selected = True
                        End If
                    ElseIf SearchTableIdxLoc = 1 Then
                        tabTableMain.SelectedTab = tabTableMain.TabPages("tabExpFix")
                        If dgvExpFix.RowCount > 0 Then
                            For i = 0 To dgvExpFix.RowCount - 1
                                dgvExpFix.Rows(i).Selected = False
                            Next i
                        End If
                        If SearchItemIdxLoc <= dgvExpFix.RowCount - 1 Then
                            dgvExpFix.Rows(SearchItemIdxLoc).Selected = True
                        End If
                    ElseIf SearchTableIdxLoc = 2 Then
                        tabTableMain.SelectedTab = tabTableMain.TabPages("tabExpVar")
                        If dgvExpVar.RowCount > 0 Then
                            For i = 0 To dgvExpVar.RowCount - 1
                                dgvExpVar.Rows(i).Selected = False
                            Next i
                        End If
                        If SearchItemIdxLoc <= dgvExpVar.RowCount - 1 Then
                            dgvExpVar.Rows(SearchItemIdxLoc).Selected = True
                        End If
                    ElseIf SearchTableIdxLoc = 3 Then
                        tabTableMain.SelectedTab = tabTableMain.TabPages("tabRewPoints")
                        If dgvRewPoints.RowCount > 0 Then
                            For i = 0 To dgvRewPoints.RowCount - 1
                                dgvRewPoints.Rows(i).Selected = False
                            Next i
                        End If
                        If SearchItemIdxLoc <= dgvRewPoints.RowCount - 1 Then
                            dgvRewPoints.Rows(SearchItemIdxLoc).Selected = True
                        End If
                    End If
                    ' The hit position is saved so that the next Enter continues after this row.
                    ' Focus goes back to the box so that pressing Enter again continues the
                    ' search.
                    SearchTableIdx = SearchTableIdxLoc
                    SearchItemIdx = SearchItemIdxLoc
                    txtSearch.SelectAll()
                    txtSearch.Focus()
                    Exit Do
                End If
                ' No hit in this table, so the search moves to the next table and starts from its
                ' top.
                SearchTableIdxLoc += 1
                SearchItemIdxLoc = -1
            Loop
        End If
    End Sub

    Private Sub btnOverView_Click(sender As Object, e As EventArgs) Handles btnOverView.Click
        Dim frmEvaluation As New frmEvaluation
        frmEvaluation.EvalName = "Overview"
        ' The overview is opened non-modally and is available without the full version.
        frmEvaluation.Show()
    End Sub

    Private Sub btnExpenses_Click(sender As Object, e As EventArgs) Handles btnExpenses.Click
        Dim frmEvaluation As New frmEvaluation
        Dim frmFullVersionAd As New frmFullVersionAd
        ' When WinStore is true, the evaluation opens without checking the full-version option.
        ' Otherwise it opens only with the full version, and the advertising dialog is shown
        ' instead.
        If WinStore = False Then
            If MainOptions.FullVersion = True Then
                frmEvaluation.EvalName = "Expenses"
                frmEvaluation.Show()
            Else
                frmFullVersionAd.FunctionName = "Expenses"
                frmFullVersionAd.ShowDialog()
                ' After the advertising dialog the full-version state is reapplied to the main
                ' window and, if an evaluation window is open through FormEvaluation, to that
                ' window as well.
                SetFullVersion_Main()
                If IsNothing(FormEvaluation) = False Then
                    FormEvaluation.SetFullVersion_Eval()
                End If
            End If
        Else
            frmEvaluation.EvalName = "Expenses"
            frmEvaluation.Show()
        End If
    End Sub

    Private Sub btnDevelopment_Click(sender As Object, e As EventArgs) Handles btnDevelopment.Click
        Dim frmEvaluation As New frmEvaluation
        Dim frmFullVersionAd As New frmFullVersionAd
        ' Same gating as the expenses evaluation, for the development view.
        If WinStore = False Then
            If MainOptions.FullVersion = True Then
                frmEvaluation.EvalName = "Development"
                frmEvaluation.Show()
            Else
                frmFullVersionAd.FunctionName = "Development"
                frmFullVersionAd.ShowDialog()
                SetFullVersion_Main()
                If IsNothing(FormEvaluation) = False Then
                    FormEvaluation.SetFullVersion_Eval()
                End If
            End If
        Else
            frmEvaluation.EvalName = "Development"
            frmEvaluation.Show()
        End If
    End Sub

    Private Sub btnOptions_Click(sender As Object, e As EventArgs) Handles btnOptions.Click
        Dim frmOptions As New frmOptions
        ' Open_Options drives the options dialog, and the form is disposed explicitly once it
        ' returns.
        Open_Options(frmOptions)
        frmOptions.Dispose()
    End Sub

    Private Sub btnCalc_Click(sender As Object, e As EventArgs) Handles btnCalc.Click
        Dim frmCalculator As New frmCalculator
        ' Both calculators open non-modally, so each click creates another independent window.
        frmCalculator.Show()
    End Sub

    Private Sub btnCurrCalc_Click(sender As Object, e As EventArgs) Handles btnCurrCalc.Click
        Dim frmCurrCalculator As New frmCurrCalculator
        frmCurrCalculator.Show()
    End Sub

End Class
