Imports System.Reflection

''' <summary>
''' The jobs of the main window and its two small dialogs, through frmMain's
''' own handlers as a user reaches them.
''' </summary>
Public Class MainWindowTests

    ''' <summary>Types an entry into the "Add new item" box and presses Enter in the amount box.</summary>
    Private Shared Sub AddEntry(Main As frmMain, Kind As RadioButton, Category As String, Amount As String, Optional Day As Date = Nothing)
        Kind.Checked = True
        ' Day's default Nothing is the minimum date, so the date picker is only changed when a day
        ' is passed.
        If Day <> Nothing Then Main.dtpDate.Value = Day
        Main.cmbCategory.Text = Category
        Main.txtNewItemAmount.Text = ""
        For Each Typed As Char In Amount
            Main.txtNewItemAmount.SelectionStart = Main.txtNewItemAmount.TextLength
            ' Each character is inserted alone at the end, so the box's handling of changed text
            ' runs once per character, as when typing.
            Main.txtNewItemAmount.SelectedText = Typed
        Next
        ' Enter (character 13) sent to the private key handler commits the entry, as pressing
        ' Enter does.
        TestHome.CallPrivate(Main, "txtNewItemAmount_KeyPress", Main.txtNewItemAmount, New KeyPressEventArgs(Chr(13)))
    End Sub

    Private Shared Sub EditAmount(Dialog As Form, Amount As String, Ok As Boolean)
        DirectCast(Dialog, frmEditItem).txtAmount.Text = Amount
        ' OK saves the edit; closing the dialog drops it.
        If Ok Then TestHome.Click(Dialog, "OK") Else Dialog.Close()
    End Sub

    Private Shared Function Column(Table As DataTable, Index As Integer) As String()
        ' CStr formats Double values with the current culture, so amounts compare as text such as
        ' "125.5".
        Return Table.Rows.Cast(Of DataRow)().Select(Function(R) CStr(R(Index))).ToArray()
    End Function

    <Fact>
    Public Sub AddEntry_FillsTableTotalsAndProfit_AndDefaultAmountComesBack()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Assert.True(Main.rdbIncome.Checked)
            AddEntry(Main, Main.rdbIncome, "Salary", "100")
            ' The amount box keeps only what makes a number.
            AddEntry(Main, Main.rdbExpVar, "Pets", "1a2x5.5")
            ' Column 1 is the category and column 5 the amount.
            Assert.Equal({"Pets"}, Column(TableExpVar, 1))
            ' The letters are dropped, so "1a2x5.5" becomes 125.5.
            Assert.Equal({"125.5"}, Column(TableExpVar, 5))
            ' Adding an entry switches to the tab of its kind.
            Assert.Equal("tabExpVar", Main.tabTableMain.SelectedTab.Name)
            ' The grid of a tab shown for the first time keeps the ID column hidden and the amount format.
            Assert.False(Main.dgvExpVar.Columns(0).Visible)
            Assert.Equal("0.00", Main.dgvExpVar.Columns(5).DefaultCellStyle.Format)
            Assert.Equal("125.50", Main.lblTabExpVarAmount.Text)
            ' Profit is income minus expenses: 100 - 125.5 gives -25.50, shown in red because it
            ' is negative.
            Assert.Equal("-25.50", Main.lblSumProfitAmount.Text)
            Assert.Equal(Color.Red, Main.lblSumProfitAmount.ForeColor)
            AddEntry(Main, Main.rdbExpFix, "Rent", "")
            AddEntry(Main, Main.rdbExpFix, "Rent", "0")
            ' Neither the empty nor the zero amount adds a row.
            Assert.Equal(0, TableExpFix.Rows.Count)
            ' With a comma decimal separator a zero amount is not added either.
            Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' The culture is switched only around this one entry and restored in Finally, so later
            ' amounts are parsed as before.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                AddEntry(Main, Main.rdbExpFix, "Rent", "0")
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = Culture
            End Try
            Assert.Equal(0, TableExpFix.Rows.Count)

            ' With "save default values" on, the amount of a listed category comes back when it is chosen again.
            Main.rdbExpFix.Checked = True
            Main.cmbCategory.SelectedIndex = 1
            Main.txtNewItemAmount.Text = "70"
            Main.btnAddIncExp.PerformClick()
            Main.cmbCategory.SelectedIndex = 0
            Main.cmbCategory.SelectedIndex = 1
            ' Choosing the category again brings back the saved amount with two decimals.
            Assert.Equal("70.00", Main.txtNewItemAmount.Text)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditAndDelete_ByButtonsDoubleClickAndDelKey()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            AddEntry(Main, Main.rdbIncome, "Salary", "100")
            AddEntry(Main, Main.rdbIncome, "Bonus", "50")
            ' The added row is selected; OK in the edit dialog saves, closing it keeps the row.
            ' Its remark, as an import may bring it, holds a character that the remark box strips.
            TableIncome.Select("Category = 'Bonus'")(0)("Remarks") = "milk; eggs"
            ' OK with 52.3 saves the selected Bonus row.
            TestHome.OnDialog(Sub(f) EditAmount(f, "52.3", True))
            Main.btnIncEdit.PerformClick()
            Assert.Contains("52.3", Column(TableIncome, 5))
            ' Saving strips the ";" from the remark, so "milk; eggs" becomes "milk eggs".
            Assert.Contains("milk eggs", Column(TableIncome, 3))
            TestHome.OnDialog(Sub(f) EditAmount(f, "99", False))
            ' The grid's protected OnDoubleClick opens the same dialog, which is closed without
            ' OK.
            TestHome.CallPrivate(Main.dgvIncome, "OnDoubleClick", EventArgs.Empty)
            Assert.DoesNotContain("99", Column(TableIncome, 5))

            TestHome.OnDialog(Sub(f) TestHome.Click(f, "No"))
            Main.btnIncDelete.PerformClick()
            ' Answering No keeps both rows.
            Assert.Equal(2, TableIncome.Rows.Count)
            TestHome.OnDialog(Sub(f) TestHome.Click(f, "Yes"))
            Main.btnIncDelete.PerformClick()
            Assert.Equal(1, TableIncome.Rows.Count)
            ' The table and the grid both drop the deleted row.
            Assert.Equal(1, Main.dgvIncome.RowCount)

            ' The Del key in a focused grid asks the same question.
            Main.dgvIncome.Rows(0).Selected = True
            Main.dgvIncome.Focus()
            ' Pending messages are processed so the focus change is in place before the key
            ' arrives.
            Application.DoEvents()
            ' An empty Message is passed; the result shows the key is read from keyData.
            Dim Msg As New Message
            TestHome.OnDialog(Sub(f) TestHome.Click(f, "Yes"))
            ' True means the Del key was handled.
            Assert.True(CBool(TestHome.CallPrivate(Main, "ProcessCmdKey", Msg, Keys.Delete)))
            Assert.Equal(0, TableIncome.Rows.Count)
            Assert.Equal(0, Main.dgvIncome.RowCount)
            ' With the last row gone the income sum is back to 0.00.
            Assert.Equal("0.00", Main.lblSumIncAmount.Text)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ShownPeriod_FiltersTheTables_ByListDateAndTypedText()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Dim Today As Date = Date.Today
            AddEntry(Main, Main.rdbExpVar, "Now", "1", Today)
            ' This row is 400 days back, so most periods leave it out.
            AddEntry(Main, Main.rdbExpVar, "Old", "2", Today.AddDays(-400))
            Main.dtpDate.Value = Today
            For Index As Integer = 0 To 4
                Main.cmbShow.SelectedIndex = Index
                ' Rows whose date lies between MainStartDate and MainEndDate, both included, must
                ' match the grid's row count for every list entry.
                Dim Shown As Integer = TableExpVar.Rows.Cast(Of DataRow)().Count(Function(R) CDate(R(4)) >= Main.MainStartDate And CDate(R(4)) <= Main.MainEndDate)
                Assert.Equal(Shown, Main.dgvExpVar.RowCount)
            Next
            ' Index 4 shows all data, so both rows are listed.
            Assert.Equal(2, Main.dgvExpVar.RowCount)
            Main.cmbShow.SelectedIndex = 0
            ' Index 0 shows only the selected day, which is today.
            Assert.Equal(1, Main.dgvExpVar.RowCount)

            ' A date outside the shown period moves the period to it.
            Main.dtpDate.Value = Today.AddDays(-400)
            ' The grid now shows the old row.
            Assert.Equal("Old", CStr(Main.dgvExpVar.Rows(0).Cells(1).Value))

            Main.dtpDate.Value = Today
            Main.cmbShow.Text = "last 3 months"
            TestHome.CallPrivate(Main, "cmbShow_KeyPress", Main.cmbShow, New KeyPressEventArgs(Chr(13)))
            ' Typed text plus Enter is replaced by the suggested wording ending in "...".
            Assert.Equal("last 3 months...", Main.cmbShow.Text)
            ' The period starts three months before the selected date; only the date part is
            ' compared.
            Assert.Equal(Today.AddMonths(-3), Main.MainStartDate.Date)
            ' Of the two rows only today's lies in the last three months.
            Assert.Equal(1, Main.dgvExpVar.RowCount)
            Main.cmbShow.Text = "this year"
            TestHome.CallPrivate(Main, "cmbShow_KeyPress", Main.cmbShow, New KeyPressEventArgs(Chr(13)))
            ' Text that matches a list entry selects it: "this year" is index 3, starting on the
            ' first day of the year.
            Assert.Equal(3, Main.cmbShow.SelectedIndex)
            Assert.Equal(New Date(Today.Year, 1, 1), Main.MainStartDate)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SelectedRows_ShowCountPeriodAndSubtotal()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            AddEntry(Main, Main.rdbIncome, "Salary", "100")
            AddEntry(Main, Main.rdbIncome, "Bonus", "25.5")
            Main.dgvIncome.Rows(0).Selected = True
            Main.dgvIncome.Rows(1).Selected = True
            Dim Status As String = Main.lblTabIncSummary.Text
            ' The summary shows the count, the subtotal 100 + 25.5 = 125.50 and the period in
            ' short date form.
            Assert.Contains("2 Items selected", Status)
            Assert.Contains("Sub total: 125.50", Status)
            Assert.Contains(Format(Main.MainStartDate, "Short Date") & " until " & Format(Main.MainEndDate, "Short Date"), Status)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Search_FindsTheNextRowAcrossAllFourTabs()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        ' The shared option is kept so Finally can restore it.
        Dim ShowRewardPoints As Boolean = MainOptions.ShowRewardPoints
        Try
            AddEntry(Main, Main.rdbIncome, "Gift", "1")
            ' "Gift box" also matches, while the variable tab's "Food" gives no hit.
            AddEntry(Main, Main.rdbExpFix, "Gift box", "2")
            AddEntry(Main, Main.rdbExpVar, "Food", "3")
            ' Reward points shown, as the options dialog turns them on.
            MainOptions.ShowRewardPoints = True
            ' The tab page is added by hand because the option alone does not show it here.
            Main.tabTableMain.TabPages.Add(Main.tabRewPoints)
            TableRewPoints.Rows.Add("Gift card", Date.Today, "10", "", "")
            ' The private method fills the reward grid.
            TestHome.CallPrivate(Main, "Show_Table_RewardPoints")
            Main.tabTableMain.SelectedTab = Main.tabIncome

            ' Lower-case "gift" finds "Gift", so the search ignores case.
            Main.txtSearch.Text = "gift"
            Dim Hits As New List(Of String)
            For Press As Integer = 1 To 3
                ' Each Enter moves on to the next hit, across tabs.
                TestHome.CallPrivate(Main, "txtSearch_KeyPress", Main.txtSearch, New KeyPressEventArgs(Chr(13)))
                Dim Grid As DataGridView = Main.tabTableMain.SelectedTab.Controls.OfType(Of DataGridView)().First()
                ' The reward grid holds the name in column 0, while the other grids hold the
                ' category in column 1 behind the hidden ID.
                Hits.Add(Main.tabTableMain.SelectedTab.Name & ":" & CStr(Grid.SelectedRows(0).Cells(If(Grid Is Main.dgvRewPoints, 0, 1)).Value))
            Next
            ' The variable tab is skipped because it has no hit.
            Assert.Equal({"tabIncome:Gift", "tabExpFix:Gift box", "tabRewPoints:Gift card"}, Hits.ToArray())
            ' The reward grid, first shown by the search, keeps its link column blue.
            Assert.Equal(Color.Blue, Main.dgvRewPoints.Columns(2).DefaultCellStyle.ForeColor)
        Finally
            Main.Close()
            MainOptions.ShowRewardPoints = ShowRewardPoints
        End Try
    End Sub

    <Fact>
    Public Sub Close_SavesAllThreeTables_AndTheNextStartShowsThem()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        AddEntry(Main, Main.rdbIncome, "Salary", "100")
        AddEntry(Main, Main.rdbExpFix, "Rent", "40")
        AddEntry(Main, Main.rdbExpVar, "Food", "7.25")
        Main.cmbShow.SelectedIndex = 3      ' selected year..., saved as the time frame to show
        ' Closing with selected rows raises no error while the window is taken down.
        Dim Errors As New List(Of Exception)
        ' Exceptions raised on the UI thread during Close go to Application.ThreadException. They
        ' are collected here instead of showing the error dialog.
        Dim Catcher As New Threading.ThreadExceptionEventHandler(Sub(s, e) Errors.Add(e.Exception))
        AddHandler Application.ThreadException, Catcher
        Main.Close()
        ' The handler is removed right after Close so it does not outlive this test.
        RemoveHandler Application.ThreadException, Catcher
        Assert.Empty(Errors)

        For Each Name As String In {"DataIncome_90.csv", "DataExpFix_90.csv", "DataExpVar_90.csv"}
            Dim Lines() As String = File.ReadAllLines(Path.Combine(Folder, "HBDaten", Name))
            ' A byte order mark is trimmed so the header compares the same whether or not the file
            ' starts with one.
            Assert.Equal("ID;Category;Sub category;Remarks;Date;Amount;Currency", Lines(0).TrimStart(ChrW(&HFEFF)))
            ' Each file holds its header and one row.
            Assert.Equal(2, Lines.Length)
        Next

        ' The second start reads the saved files.
        Dim Second As frmMain = TestHome.StartMain()
        Try
            Assert.Equal({"Salary"}, Column(TableIncome, 1))
            Assert.Equal("Rent", CStr(Second.dgvExpFix.Rows(0).Cells(1).Value))
            Assert.Equal("7.25", Second.lblTabExpVarAmount.Text)
            ' Profit: 100 - 40 - 7.25 = 52.75.
            Assert.Equal("52.75", Second.lblSumProfitAmount.Text)
            ' The time frame saved on close comes back.
            Assert.Equal(3, Second.cmbShow.SelectedIndex)
        Finally
            Second.Close()
        End Try
    End Sub

    ''' <summary>frmStartEndDate through the period list of the main window.</summary>
    <Fact>
    Public Sub UserDefinedPeriod_InMainWindow_OkTakesTheDates_CancelKeepsThem()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            AddEntry(Main, Main.rdbExpVar, "Now", "1", Date.Today)
            AddEntry(Main, Main.rdbExpVar, "Old", "2", Date.Today.AddDays(-400))
            Main.dtpDate.Value = Date.Today
            ' Index 2 is the selected month, whose bounds are kept for the Cancel case.
            Main.cmbShow.SelectedIndex = 2
            Dim MonthStart As Date = Main.MainStartDate
            Dim MonthEnd As Date = Main.MainEndDate
            Dim Given As Date
            ' The handler notes the start date the dialog opens with, sets a range from 500 to 300
            ' days back and confirms.
            TestHome.OnDialog(Sub(f)
                                  Dim Dialog As frmStartEndDate = DirectCast(f, frmStartEndDate)
                                  Given = Dialog.dtpStartDate.Value.Date
                                  Dialog.dtpStartDate.Value = Date.Today.AddDays(-500)
                                  Dialog.dtpEndDate.Value = Date.Today.AddDays(-300)
                                  TestHome.Click(f, "OK")
                              End Sub)
            Main.cmbShow.SelectedIndex = 5
            ' The dialog opens with the start of the period shown before it.
            Assert.Equal(MonthStart, Given)
            Assert.Equal(Date.Today.AddDays(-500), Main.MainStartDate)
            Assert.Equal(Date.Today.AddDays(-300), Main.MainEndDate)
            ' Only the row 400 days back lies in that range.
            Assert.Equal({"Old"}, Main.dgvExpVar.Rows.Cast(Of DataGridViewRow)().Select(Function(R) CStr(R.Cells(1).Value)).ToArray())

            Main.cmbShow.SelectedIndex = 2
            TestHome.OnDialog(Sub(f)
                                  DirectCast(f, frmStartEndDate).dtpStartDate.Value = Date.Today.AddDays(-900)
                                  TestHome.Click(f, "Cancel")
                              End Sub)
            Main.cmbShow.SelectedIndex = 5
            ' Cancel keeps the month's bounds, even though the dialog's start date was changed.
            Assert.Equal(MonthStart, Main.MainStartDate)
            Assert.Equal(MonthEnd, Main.MainEndDate)
        Finally
            Main.Close()
        End Try
    End Sub

    ''' <summary>frmStartEndDate through the period list of the evaluation window.</summary>
    <Fact>
    Public Sub UserDefinedPeriod_InEvaluationWindow_TakesTheDates()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Main.tabMenuMain.SelectedTab = Main.tabMenuEval
            ' The overview button in the evaluation menu opens the evaluation window, and DoEvents
            ' lets it show.
            Main.btnOverView.PerformClick()
            Application.DoEvents()
            Dim Evaluation As frmEvaluation = FormEvaluation
            TestHome.OnDialog(Sub(f)
                                  Dim Dialog As frmStartEndDate = DirectCast(f, frmStartEndDate)
                                  Dialog.dtpStartDate.Value = Date.Today.AddDays(-60)
                                  Dialog.dtpEndDate.Value = Date.Today.AddDays(-30)
                                  TestHome.Click(f, "OK")
                              End Sub)
            ' Index 5 is user defined and opens the date dialog.
            Evaluation.cmbShow.SelectedIndex = 5
            Assert.Equal(Date.Today.AddDays(-60), Evaluation.StartDate)
            Assert.Equal(Date.Today.AddDays(-30), Evaluation.EndDate)
            ' Linked to the tables (the default), the main window takes the period too.
            Assert.Equal(Date.Today.AddDays(-60), Main.MainStartDate)
            Evaluation.Close()
        Finally
            Main.Close()
        End Try
    End Sub

    ''' <summary>frmInfo through the Info button.</summary>
    <Fact>
    Public Sub InfoButton_ShowsTitleVersionCopyright_AndCloses()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Dim Shown As String = ""
            TestHome.OnDialog(Sub(f)
                                  Dim Info As frmInfo = DirectCast(f, frmInfo)
                                  ' The three label texts are joined with "|" so one assertion
                                  ' checks them all.
                                  Shown = Info.ApplicationTitle.Text & "|" & Info.Version.Text & "|" & Info.Copyright.Text
                                  TestHome.Click(f, "OK")
                              End Sub)
            Main.tabMenuMain.SelectedTab = Main.tabMenuHelp
            Main.btnInfo.PerformClick()
            ' The version shows three parts of the assembly version.
            Assert.Equal("Household Accounting Book|Version " & GetType(frmInfo).Assembly.GetName().Version.ToString(3) & "|Copyright © 2021,  TorviRo", Shown)
        Finally
            Main.Close()
        End Try
    End Sub

    Private Shared Function Suggest(Input As String) As String
        Dim SelIdx As Integer = -9, LastCount As Integer = -9, Interval As String = "?"
        ' Suggest_TimeFrame fills SelIdx, LastCount and Interval by reference, and only the branch
        ' taken changes them.
        Dim Text As String = Suggest_TimeFrame(Input, SelIdx, LastCount, Interval)
        Return Text & "|" & SelIdx & "|" & LastCount & "|" & Interval
    End Function

    ''' <summary>Suggest_TimeFrame's rules; -9 and "?" mark what a branch leaves as the caller had it.</summary>
    <Fact>
    Public Sub SuggestTimeFrame_ReadsKeywordsCountsUnitsAndWords()
        ' The language is saved so Finally can restore it for later tests.
        Dim Language As String = MainOptions.Language
        Try
            MainOptions.Language = "English"
            ' "today" selects list index 0 with a count of one day.
            Assert.Equal("selected day...|0|1|d", Suggest("today"))
            Assert.Equal("selected week...|1|1|w", Suggest("this week"))
            Assert.Equal("selected year...|3|1|y", Suggest("this year"))
            Assert.Equal("all data...|4|1|a", Suggest("all"))
            ' "quarter" has no list entry, so the index stays -9, with one quarter.
            Assert.Equal("selected quarter...|-9|1|q", Suggest("quarter"))
            ' "last half year" is read as six months.
            Assert.Equal("last half year...|-9|6|m", Suggest("last half year"))
            Assert.Equal("user defined...|5|1|u", Suggest("user"))
            Assert.Equal("last 10 days...|-9|10|d", Suggest("last 10 days"))
            ' "1 week" sets the list index but leaves the count at -9, while "1 year" below sets
            ' both.
            Assert.Equal("selected week...|1|-9|w", Suggest("1 week"))
            Assert.Equal("last 3 months...|-9|3|m", Suggest("last 3 months"))
            Assert.Equal("selected year...|3|1|y", Suggest("1 year"))
            Assert.Equal("last 2 quarters...|-9|2|q", Suggest("2 quarters"))
            ' A number in words, and a bare count whose size picks the unit.
            Assert.Equal("last 3 weeks...|-9|3|w", Suggest("last three weeks"))
            Assert.Equal("last 5 months...|-9|5|m", Suggest("5"))
            Assert.Equal("last 10 weeks...|-9|10|w", Suggest("10"))
            Assert.Equal("last 30 days...|-9|30|d", Suggest("30"))
            ' Text it can't read falls back to the selected month.
            Assert.Equal("selected month...|2|1|m", Suggest("xyz"))
            ' "selected" holds no number word.
            Assert.Equal("selected month...|2|1|m", Suggest("selected month"))

            MainOptions.Language = "Deutsch"
            ' German keywords map to the same indexes and units, with German wording.
            Assert.Equal("gewählter Tag...|0|1|d", Suggest("heute"))
            Assert.Equal("dieses Jahr...|3|1|y", Suggest("dieses Jahr"))
            Assert.Equal("die letzten 3 Monate...|-9|3|m", Suggest("letzte 3 Monate"))
            Assert.Equal("die letzten 2 Wochen...|-9|2|w", Suggest("letzte zwei Wochen"))
            ' In German, a bare 20 is read as days, and 5 as months in English.
            Assert.Equal("die letzten 20 Tage...|-9|20|d", Suggest("20"))
            Assert.Equal("die letzten 3 Quartale...|-9|3|q", Suggest("letzte 3 Quartale"))
            ' Unreadable German text also falls back to the selected month.
            Assert.Equal("dieser Monat...|2|1|m", Suggest("xyz"))
        Finally
            MainOptions.Language = Language
        End Try
    End Sub
End Class
