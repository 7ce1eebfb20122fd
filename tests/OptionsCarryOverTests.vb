Imports System.Reflection

''' <summary>
''' Options (general, categories, currency, reward accounts), the password at start, and the
''' carried-over income and fixed expenses, driven through the forms as a user would.
''' </summary>
Public Class OptionsCarryOverTests


    ''' <summary>Answers the next frmEditSingleItem with Text and clicks Button; returns its title.</summary>
    Private Shared Function EnterItem(Text As String, Button As Button) As String
        ' The handler is registered before the click, because PerformClick only returns once the
        ' dialog it opens has been answered. The dialog's caption is captured first, then the text
        ' is entered and OK is pressed.
        Dim Title As String = Nothing
        TestHome.OnDialog(Sub(f)
            Title = f.Text
            DirectCast(f, frmEditSingleItem).txtItem.Text = Text
            TestHome.Click(f, "OK")
        End Sub)
        Button.PerformClick()
        Return Title
    End Function

    ''' <summary>An empty carry-over table as Read_CarryOverIncExpFix builds it.</summary>
    Private Shared Function CarryOverTable(ParamArray Rows()() As Object) As DataTable
        ' Columns hold values in the order of the rows passed in. Date (index 3) and Amount (index
        ' 4) are typed, and the rest keep the default String type. Called with no rows, it gives
        ' an empty table with the full column set.
        Dim T As New DataTable("CarryOver")
        For Each Name As String In {"Category", "Sub category", "Remarks", "Date", "Amount", "Currency", "Interval"}
            T.Columns.Add(Name)
        Next
        ' The types are set before any row is added, so each value is stored as a Date or Double.
        ' Assertions later compare ItemArray against Date and Double values.
        T.Columns(3).DataType = GetType(DateTime)
        T.Columns(4).DataType = GetType(Double)
        For Each R As Object() In Rows
            T.Rows.Add(R)
        Next
        Return T
    End Function

    ''' <summary>A booking table as HBData_Read builds it.</summary>
    Private Shared Function BookingTable(ParamArray Rows()() As Object) As DataTable
        ' The layout differs from the carry-over table by a leading Int64 ID, so the date sits at
        ' index 4 and the amount at index 5. TableIncome is read with the same indexes further
        ' down.
        Dim T As New DataTable("Income")
        For Each Name As String In {"ID", "Category", "Sub category", "Remarks", "Date", "Amount", "Currency"}
            T.Columns.Add(Name)
        Next
        T.Columns(0).DataType = GetType(Int64)
        T.Columns(4).DataType = GetType(DateTime)
        T.Columns(5).DataType = GetType(Double)
        For Each R As Object() In Rows
            T.Rows.Add(R)
        Next
        Return T
    End Function

    <Fact>
    Public Sub Options_Ok_AppliesGeneralAndCurrency_AndTheNextStartAsksThePassword()
        ' Sets several options in one dialog, then starts a second main window to prove they were
        ' saved and are in force.
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Dim Said As String = Nothing
        ' Everything inside this handler runs on the options dialog opened by btnOptions_Click
        ' below.
        TestHome.OnDialog(Sub(f)
            Dim o As frmOptions = DirectCast(f, frmOptions)
            ' Index 0 is the language whose texts the assertions expect: "Einnahme" and the title
            ' "Haushaltsbuch".
            o.cmbGenLanguage.SelectedIndex = 0
            o.chkGenRemarks.Checked = True
            o.chkGenSaveDefaultValues.Checked = False
            o.chkGenCarryOverExpFix.Checked = True
            o.chkGenPassWord.Checked = True
            o.txtGenPassWord.Text = "geheim"
            o.txtGenPassWordConf.Text = "geheim"
            o.cmbCurrCurrency.SelectedItem = "GBP"
            o.rdbCurrUseFixExchRate.Checked = True
            ' A rate that is no number is asked for again.
            o.txtCurFixExchRate.Text = "abc"
            ' The first OK press raises a message box because the rate "abc" is no number. This
            ' nested handler answers it, and the options dialog stays open for a second attempt.
            TestHome.OnDialog(Sub(m)
                Said = TestHome.MessageText(m)
                TestHome.Click(m, "OK")
            End Sub)
            o.btnOK.PerformClick()
            ' The rate is written with a dot, and the stored factor is later asserted to be 1.5.
            o.txtCurFixExchRate.Text = "1.5"
            o.btnOK.PerformClick()
        End Sub)
        ' The click handler is private, so it is invoked by name. The handler registered above
        ' must already be waiting when it opens the dialog.
        TestHome.CallPrivate(Main, "btnOptions_Click", Nothing, EventArgs.Empty)
        Assert.Equal("Please enter a value for the exchange rate of the currency!", Said)
        Assert.Equal("Einnahme", Main.rdbIncome.Text)
        ' Column 3 of the income grid is the remarks column, shown because chkGenRemarks was
        ' checked.
        Assert.True(Main.dgvIncome.Columns(3).Visible)
        Main.Close()

        ' The password was saved as active, so the next start asks for it first. This handler
        ' gives the right one.
        TestHome.OnDialog(Sub(f)
            DirectCast(f, frmPassWord).txtPassWord.Text = "geheim"
            TestHome.Click(f, "OK")
        End Sub)
        Dim Second As frmMain = TestHome.StartMain()
        Assert.True(Second.Visible)
        Assert.Equal("Haushaltsbuch", Second.Text)
        ' SaveDefaultIncExp is False because its box was unchecked. CurrentExchRate is False
        ' because the fixed exchange-rate option was chosen.
        Assert.Equal(New Object() {"Deutsch", True, False, True, "GBP", 1.5, False},
                     New Object() {MainOptions.Language, MainOptions.Remarks, MainOptions.SaveDefaultIncExp, MainOptions.CarryOverExpFix,
                      MainOptions.DefCurr.Name, MainOptions.DefCurr.Factor, MainOptions.CurrentExchRate})
        Second.Close()
    End Sub

    <Fact>
    Public Sub Options_ResetColumnWidths_AndWithSavingOffTheNextStartUsesTheDefaults()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        ' The default width is a fraction of the grid width. For instance, a fraction of 0.25 on a
        ' 400-pixel grid would give 100. The assertions allow one pixel either way for the
        ' rounding in CInt.
        Dim DefaultWidth As Integer = CInt(DefWidthColCateg * Main.dgvIncome.Width)
        ' Narrowing the column to 40 makes a later reset visible as a change.
        Main.dgvIncome.Columns(1).Width = 40
        TestHome.OnDialog(Sub(f)
            Dim o As frmOptions = DirectCast(f, frmOptions)
            ' Saving of column widths is switched off before OK, so the narrowed widths set later
            ' must not survive a restart.
            o.chkGenSaveColWidth.Checked = False
            o.btnGenColWidthReset.PerformClick()
            o.btnOK.PerformClick()
        End Sub)
        TestHome.CallPrivate(Main, "btnOptions_Click", Nothing, EventArgs.Empty)
        Assert.InRange(Main.dgvIncome.Columns(1).Width, DefaultWidth - 1, DefaultWidth + 1)
        ' A right-click on a column header opens the header's menu, whose item resets the widths.
        Main.dgvIncome.Columns(1).Width = 40
        ' The point X+5, Y=5 lies inside the header cell of column 1. OnMouseUp is protected, so
        ' it is called by name to run the grid's mouse-up handling.
        Dim Header As Rectangle = Main.dgvIncome.GetColumnDisplayRectangle(1, True)
        TestHome.CallPrivate(Main.dgvIncome, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, Header.X + 5, 5, 0))
        Assert.True(Main.cmnContextHeader.Visible)
        Main.cmnResetColWidth.PerformClick()
        ' The header menu is closed here so that no open menu remains for the next steps.
        Main.cmnContextHeader.Close()
        Assert.InRange(Main.dgvIncome.Columns(1).Width, DefaultWidth - 1, DefaultWidth + 1)
        ' The column is narrowed once more just before closing. With saving off, the second start
        ' must still show the default width.
        Main.dgvIncome.Columns(1).Width = 40
        Main.Close()

        Dim Second As frmMain = TestHome.StartMain()
        Assert.False(MainOptions.SaveColWidth)
        Assert.InRange(Second.dgvIncome.Columns(1).Width, DefaultWidth - 1, DefaultWidth + 1)
        Second.Close()
    End Sub

    <Fact>
    Public Sub Options_Cancel_LeavesOptionsCategoriesAndAccountsAsTheyWere()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        ' The category count is taken before the dialog opens, so a category added and then
        ' cancelled would show as a difference.
        Dim Categories As Integer = CategInc.Length
        TestHome.OnDialog(Sub(f)
            Dim o As frmOptions = DirectCast(f, frmOptions)
            o.cmbGenLanguage.SelectedIndex = 0
            o.chkGenRemarks.Checked = True
            o.chkGenPassWord.Checked = True
            o.txtGenPassWord.Text = "x"
            o.txtGenPassWordConf.Text = "x"
            o.chkRewShowRewPointAcc.Checked = True
            o.tabOptions.SelectedTab = o.tabCategories
            ' A category is added inside the dialog; Cancel must discard it along with the option
            ' changes.
            EnterItem("Bonus", o.btnCategNew)
            o.btnCancel.PerformClick()
        End Sub)
        TestHome.CallPrivate(Main, "btnOptions_Click", Nothing, EventArgs.Empty)
        Assert.Equal("Income", Main.rdbIncome.Text)
        Assert.Equal(New Object() {"English", False, False, False},
                     New Object() {MainOptions.Language, MainOptions.Remarks, MainOptions.PasswordActive, MainOptions.ShowRewardPoints})
        Assert.Equal(Categories, CategInc.Length)
        ' Three tabs means no reward-points tab was added, although its box had been checked
        ' before Cancel.
        Assert.Equal(3, Main.tabTableMain.TabCount)
        Main.Close()
    End Sub

    <Fact>
    Public Sub Categories_AddRenameDeleteMoveSort_AreSavedAndOfferedInTheMainWindow()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Dim Shown As String() = Nothing
        Dim Titles As String() = Nothing
        TestHome.OnDialog(Sub(f)
            Dim o As frmOptions = DirectCast(f, frmOptions)
            o.tabOptions.SelectedTab = o.tabCategories
            o.rdbCategInc.Checked = True
            ' Both "new" buttons, for a category and for a sub-category, open the same item
            ' dialog, and their captions are kept for comparison. Each new sub-category is
            ' appended, giving Q2 Q1 Q0.
            Titles = {EnterItem("Bonus", o.btnCategNew), EnterItem("Q2", o.btnSubCategNew)}
            EnterItem("Q1", o.btnSubCategNew)
            EnterItem("Q0", o.btnSubCategNew)
            ' A selected sub-category makes the sort and move buttons act on the sub-category list
            ' rather than on the category list.
            o.lstSubCateg.SelectedIndex = 0
            o.btnCategSort.PerformClick()       ' first click sorts descending
            o.btnCategSort.PerformClick()       ' second one ascending: Q0 Q1 Q2
            o.lstSubCateg.SelectedIndex = 2
            o.btnCategUp.PerformClick()         ' Q0 Q2 Q1
            o.lstSubCateg.SelectedIndex = 0
            o.btnSubCategDel.PerformClick()     ' Q2 Q1
            o.lstSubCateg.SelectedIndex = 1
            EnterItem("Q3", o.btnSubCategEdit)  ' Q2 Q3
            o.lstSubCateg.SelectedIndex = 0
            o.btnCategDown.PerformClick()       ' Q3 Q2
            o.lstSubCateg.SelectedIndex = -1      ' as a click on the category list does
            ' The last category is the newly added Bonus. After the moves, edit, add, delete and
            ' add, the list reads Prämie, Salary, Aktien, and a descending sort gives Salary,
            ' Prämie, Aktien.
            o.lstCateg.SelectedIndex = o.lstCateg.Items.Count - 1
            o.btnCategUp.PerformClick()         ' Bonus before Salary
            EnterItem("Prämie", o.btnCategEdit)
            EnterItem("Zinsen", o.btnCategNew)
            o.btnCategDown.PerformClick()       ' already last: nothing moves
            o.btnCategDel.PerformClick()
            EnterItem("Aktien", o.btnCategNew)
            o.btnCategSort.PerformClick()       ' third click: descending again
            Shown = o.lstCateg.Items.Cast(Of String).ToArray()
            o.rdbCategExpFix.Checked = True
            EnterItem("Miete", o.btnCategNew)
            o.rdbCategExpVar.Checked = True
            EnterItem("Kino", o.btnCategNew)
            o.btnOK.PerformClick()
        End Sub)
        TestHome.CallPrivate(Main, "btnOptions_Click", Nothing, EventArgs.Empty)
        Assert.Equal({"Salary", "Prämie", "Aktien"}, Shown)
        ' Both captions are the same, so each "new" button opens the dialog with the same title.
        Assert.Equal({"New item...", "New item..."}, Titles)
        Main.rdbIncome.Checked = True
        Assert.Equal(Shown, Main.cmbCategory.Items.Cast(Of String).ToArray())
        ' Index 1 in the main window is Prämie, whose sub-categories were left in the order Q3,
        ' Q2.
        Main.cmbCategory.SelectedIndex = 1
        Assert.Equal({"Q3", "Q2"}, Main.cmbSubCategory.Items.Cast(Of String).ToArray())
        Main.Close()

        Dim Read() As Categ = Nothing
        ' Categ_ReadIn fills Read from the saved file, and the later calls replace its contents.
        Categ_ReadIn(Read, Path.Combine(Folder, "KategEin.hb"))
        ' In the file, each sub-category array ends with a "break" entry, which the main window's
        ' combo box does not show.
        Assert.Equal({"Q3", "Q2", "break"}, Read(1).SubCateg)
        Categ_ReadIn(Read, Path.Combine(Folder, "KategAusFix.hb"))
        Assert.Equal("Miete", Read.Last().Name)
        Categ_ReadIn(Read, Path.Combine(Folder, "KategAusVar.hb"))
        Assert.Equal("Kino", Read.Last().Name)
    End Sub

    <Fact>
    Public Sub SubCategoryMove_WithAnEarlierCategoryWhoseListIsAPrefix_MovesTheShownOne()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Dim Shown As String() = Nothing
        TestHome.OnDialog(Sub(f)
            Dim o As frmOptions = DirectCast(f, frmOptions)
            o.tabOptions.SelectedTab = o.tabCategories
            o.rdbCategInc.Checked = True
            EnterItem("A", o.btnCategNew)
            EnterItem("Q0", o.btnSubCategNew)
            EnterItem("B", o.btnCategNew)
            EnterItem("Q0", o.btnSubCategNew)
            EnterItem("Q1", o.btnSubCategNew)
            o.lstSubCateg.SelectedIndex = 1
            o.btnCategUp.PerformClick()
            Shown = o.lstSubCateg.Items.Cast(Of String).ToArray()
            o.btnOK.PerformClick()
        End Sub)
        TestHome.CallPrivate(Main, "btnOptions_Click", Nothing, EventArgs.Empty)
        Main.Close()
        Assert.Equal({"Q1", "Q0"}, Shown)
        ' A keeps its single sub-category plus the closing "break", so the move did not land in
        ' the earlier category.
        Assert.Equal({"Q0", "break"}, CategInc.First(Function(c) c.Name = "A").SubCateg)
    End Sub

    <Fact>
    Public Sub RewardAccount_EditCancelled_KeepsItsDate()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        ' Fields are name, date, balance, link and remarks, the same order as in RewardPoints.csv.
        TableRewPoints.Rows.Add("Miles", #3/1/2026#, 1200.0, "http://127.0.0.1/m", "card")
        TestHome.OnDialog(Sub(f)
            Dim o As frmOptions = DirectCast(f, frmOptions)
            o.tabOptions.SelectedTab = o.tabRewPoints
            ' The edit dialog is closed without OK, so the account's date must stay as it was.
            TestHome.OnDialog(Sub(d) d.Close())
            o.btnRewEdit.PerformClick()
            o.btnOK.PerformClick()
        End Sub)
        TestHome.CallPrivate(Main, "btnOptions_Click", Nothing, EventArgs.Empty)
        Main.Close()
        Assert.Equal(#3/1/2026#, CDate(TableRewPoints.Rows(0)(1)))
    End Sub

    <Fact>
    Public Sub RewardAccounts_AddEditDelete_AndBalanceUpdate_AreSavedInRewardPointsCsv()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        TestHome.OnDialog(Sub(f)
            Dim o As frmOptions = DirectCast(f, frmOptions)
            o.tabOptions.SelectedTab = o.tabRewPoints
            o.chkRewShowRewPointAcc.Checked = True
            ' A fresh handler is registered for each click, since each one answers only the next
            ' dialog.
            For Each Name As String In {"Miles", "Temp"}
                TestHome.OnDialog(Sub(d)
                    Dim a As frmEditRewPointAcc = DirectCast(d, frmEditRewPointAcc)
                    a.txtName.Text = Name
                    a.txtLink.Text = "http://127.0.0.1/" & Name
                    a.txtRemarks.Text = "card"
                    TestHome.Click(d, "OK")
                End Sub)
                o.btnRewNew.PerformClick()
            Next
            ' Delete removes Temp and leaves Miles, as the single line in the saved file shows.
            o.btnRewDel.PerformClick()
            TestHome.OnDialog(Sub(d)
                DirectCast(d, frmEditRewPointAcc).txtName.Text = "MilesPlus"
                TestHome.Click(d, "OK")
            End Sub)
            ' Only the name is changed, so the saved link keeps its Miles ending.
            o.btnRewEdit.PerformClick()
            o.btnOK.PerformClick()
        End Sub)
        TestHome.CallPrivate(Main, "btnOptions_Click", Nothing, EventArgs.Empty)
        ' Four tabs means the reward-points tab was added because its box was checked.
        Assert.Equal(4, Main.tabTableMain.TabCount)
        Main.tabTableMain.SelectedTab = Main.tabRewPoints
        ' DoEvents lets the tab switch finish before a grid row on it is selected.
        Application.DoEvents()
        Main.dgvRewPoints.Rows(0).Selected = True
        ' A balance brought in by an import may hold a sign, which the balance box strips.
        Main.txtRewBalance.Text = "-50"
        Assert.Equal("50", Main.txtRewBalance.Text)
        Main.txtRewBalance.Text = "1234.5"
        ' The Enter key commits the balance. As the file line shows, this also sets the account's
        ' date to today.
        TestHome.CallPrivate(Main, "txtRewBalance_KeyPress", Main.txtRewBalance, New KeyPressEventArgs(ChrW(13)))
        Main.Close()

        Dim Lines As String() = File.ReadAllLines(Path.Combine(Folder, "HBDaten", "RewardPoints.csv"))
        ' The file holds a header line and the single remaining account.
        Assert.Equal(2, Lines.Length)
        ' The date is written as M/d/yyyy in the invariant culture, and fields are separated by
        ' semicolons.
        Assert.Equal("MilesPlus;" & Today.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture) & ";1234.5;http://127.0.0.1/Miles;card", Lines(1))
        Dim Second As frmMain = TestHome.StartMain()
        Assert.Equal(4, Second.tabTableMain.TabCount)
        Assert.Equal(1234.5, CDbl(TableRewPoints.Rows(0)(2)))
        Second.Close()
    End Sub

    <Fact>
    Public Sub Password_WrongOneRefusesTheStart_AndTouchesNoDataFile()
        Dim Folder As String = TestHome.Fresh()
        ' The carry-over file holds an income item with an old start date, which a normal start
        ' would offer for booking. A refused start must leave it alone.
        Directory.CreateDirectory(Path.Combine(Folder, "HBDaten"))
        File.WriteAllText(Path.Combine(Folder, "HBDaten", "CarryOverInc_90.csv"),
                          "Category;Sub category;Remarks;Date;Amount;Currency;Interval" & vbCrLf & "Salary;;;1/15/2020;100;USD;1_m" & vbCrLf)
        Dim Main As frmMain = TestHome.StartMain()
        ' These values are set after the start so that closing the window saves them, and the next
        ' start asks for the password.
        MainOptions.PasswordActive = True
        MainOptions.Password = "geheim"
        Main.Close()
        ' Each file is recorded with its content and its last-write ticks, so a rewrite with the
        ' same content still counts as a change.
        Dim Before = Directory.GetFiles(Folder, "*", SearchOption.AllDirectories).ToDictionary(Function(p) p, Function(p) File.ReadAllText(p) & File.GetLastWriteTimeUtc(p).Ticks)
        ' The short pause makes sure any later write gets a later timestamp than the one recorded.
        Threading.Thread.Sleep(20)

        Dim Refused As Boolean = False
        TestHome.OnDialog(Sub(f)
            Dim p As frmPassWord = DirectCast(f, frmPassWord)
            p.txtPassWord.Text = "falsch"
            ' A wrong password brings up a message box, which this nested handler answers.
            TestHome.OnDialog(Sub(m) TestHome.Click(m, "OK"))
            TestHome.Click(p, "OK")
            ' After OK with a wrong password the dialog is still open with no result, and
            ' CheckPassed stays False.
            Refused = p.DialogResult = DialogResult.None And Not p.CheckPassed
            TestHome.Click(p, "Cancel")
        End Sub)
        Dim Second As frmMain = TestHome.StartMain()
        Assert.True(Refused)
        Assert.False(Second.Visible)
        Dim After = Directory.GetFiles(Folder, "*", SearchOption.AllDirectories).ToDictionary(Function(p) p, Function(p) File.ReadAllText(p) & File.GetLastWriteTimeUtc(p).Ticks)
        Assert.Equal(Before, After)
    End Sub

    <Fact>
    Public Sub PassWordCheck_RightPasses_WrongAndEmptyAreAnsweredWithAMessage()
        Try
            ' Try/Finally resets the password to "" so later tests do not find it set.
            MainOptions.Password = "geheim"
            For Each Entered As String In {"geheim", "falsch", ""}
                Dim p As New frmPassWord
                Dim Message As Boolean = False
                Dim StillOpen As Boolean = False
                TestHome.OnDialog(Sub(f)
                    p.txtPassWord.Text = Entered
                    ' Only a wrong or empty entry should raise a message, so only then is a
                    ' handler set up to answer one.
                    If Entered <> "geheim" Then TestHome.OnDialog(Sub(m)
                        Message = True
                        TestHome.Click(m, "OK")
                    End Sub)
                    ' Pressing Enter in the password box triggers the check, the same way OK does.
                    TestHome.CallPrivate(p, "txtPassWord_KeyPress", p.txtPassWord, New KeyPressEventArgs(ChrW(13)))
                    StillOpen = p.DialogResult = DialogResult.None
                    If StillOpen Then TestHome.Click(p, "Cancel")
                End Sub)
                p.ShowDialog()
                Assert.Equal(Entered = "geheim", p.CheckPassed)
                ' For the right password both flags stay False, so the expected value matches
                ' Entered <> "geheim" in all three cases.
                Assert.Equal(Entered <> "geheim", Message And StillOpen)
            Next
        Finally
            MainOptions.Password = ""
        End Try
    End Sub

    <Fact>
    Public Sub CarryOver_AddedIncomeRecurs_ContextMenuSetsIntervals_AndTheDueItemIsAddedOnce()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        MainOptions.CarryOverInc = True
        Main.rdbIncome.Checked = True
        ' A date one month back makes the item due again today under the default interval "1_m".
        Main.dtpDate.Value = Today.AddMonths(-1)
        Main.cmbCategory.SelectedIndex = 0
        Main.txtNewItemAmount.Text = "12.3"
        Main.btnAddIncExp.PerformClick()
        ' Index 6 is the Interval column. New income gets "1_m" when carrying over is on.
        Assert.Equal("1_m", TableCarryOverIncome.Rows(0)(6))
        ' Over a column header the grid's own menu stays shut (the header's menu opens instead).
        Dim Header As Rectangle = Main.dgvIncome.GetColumnDisplayRectangle(1, True)
        ' The cursor is placed over the header, so the income grid's row menu refuses to open
        ' there.
        Cursor.Position = Main.dgvIncome.PointToScreen(New Point(Header.X + 5, 5))
        Main.cmnContextIncExpFix.Show(Main.dgvIncome, New Point(Header.X + 5, 5))
        Assert.False(Main.cmnContextIncExpFix.Visible)

        Dim Seen As New List(Of String)
        ' Each menu item rewrites the interval of the selected row. NotCarryOver removes the row,
        ' and the Monthly item after it adds it back with "1_m".
        For Each Item As ToolStripMenuItem In {Main.cmnWeekly, Main.cmnBiWeekly, Main.cmnQuarterly, Main.cmnSemiAnnual, Main.cmnAnnual, Main.cmnUserDefined, Main.cmnNotCarryOver, Main.cmnMonthly}
            If Item Is Main.cmnUserDefined Then
                TestHome.OnDialog(Sub(f)
                    Dim d As frmCarryOverEdit = DirectCast(f, frmCarryOverEdit)
                    ' These three choices together produce the code "10_d".
                    d.cmbInterval.SelectedIndex = 6
                    d.nudInterval.Value = 10
                    d.cmbEvery.SelectedIndex = 0
                    TestHome.Click(f, "OK")
                End Sub)
            End If
            Item.PerformClick()
            Seen.Add(If(TableCarryOverIncome.Rows.Count = 0, "-", CStr(TableCarryOverIncome.Rows(0)(6))))
        Next
        Assert.Equal({"1_w", "2_w", "3_m", "6_m", "1_y", "10_d", "-", "1_m"}, Seen)
        ' The fixed expense is added with its own grid current, so the Quarterly item below acts
        ' on it and leaves the income row at "1_m".
        MainOptions.CarryOverExpFix = True
        Main.rdbExpFix.Checked = True
        Main.dtpDate.Value = Today
        Main.cmbCategory.SelectedIndex = 0
        Main.txtNewItemAmount.Text = "9.99"
        Main.btnAddIncExp.PerformClick()
        Assert.Equal("1_m", TableCarryOverExpFix.Rows(0)(6))
        Main.cmnQuarterly.PerformClick()
        Assert.Equal(New Object() {"3_m", "1_m"}, New Object() {TableCarryOverExpFix.Rows(0)(6), TableCarryOverIncome.Rows(0)(6)})
        Main.Close()

        ' Under the test's bare Show, Mono may close at once the dialog that Shown opens (not so
        ' under Application.Run); then Shown is raised once more here.
        Dim Offered As Integer = -1
        TestHome.OnDialog(Sub(f)
            Offered = DirectCast(f, frmCarryOver).dgvCarryOver.RowCount
            TestHome.Click(f, "OK")
        End Sub)
        Dim Second As frmMain = TestHome.StartMain()
        If Offered = -1 Then TestHome.CallPrivate(Second, "frmMain_Shown", Nothing, EventArgs.Empty)
        ' The start offered exactly one due item, which the handler accepted with OK.
        Assert.Equal(1, Offered)
        ' The original booking and the carried-over booking both have the amount 12.3.
        Assert.Equal({12.3, 12.3}, TableIncome.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(5))).ToArray())
        ' The carried-over booking is dated one month after the original date.
        Assert.Equal(Today.AddMonths(-1).AddMonths(1), CDate(TableIncome.Rows(1)(4)))
        ' The booking now covers the due date, so it is not offered again.
        Determine_CarryOver(TableCarryOverIncCurrent, TableCarryOverIncome, TableIncome)
        Assert.Equal(0, TableCarryOverIncCurrent.Rows.Count)
        Second.Hide()
    End Sub

    <Fact>
    Public Sub CarryOver_OkWithKeepUnchecked_StillAddsTheCheckedItems()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            MainOptions.CarryOverInc = True
            ' One income item is due today, and the fixed-expense list is empty.
            TableCarryOverIncCurrent = CarryOverTable({"Salary", "", "", Today, 12.3, "USD", "1_m"})
            TableCarryOverExpFixCurrent = CarryOverTable()
            Dim Before As Integer = TableIncome.Rows.Count
            ' Show is non-modal, so the dialog's controls are used directly; Using disposes the
            ' dialog afterwards.
            Using Dialog As New frmCarryOver
                Dialog.Show()
                Dialog.chkContCarryOver.Checked = False
                Dialog.btnOK.PerformClick()
            End Using
            ' Unchecking the keep box switches income carry-over off, but the checked item is
            ' still booked.
            Assert.False(MainOptions.CarryOverInc)
            Assert.Equal(Before + 1, TableIncome.Rows.Count)
            Assert.Equal(12.3, CDbl(TableIncome.Rows(Before)(5)))
        Finally
            ' Clearing the shared table keeps the due item from reaching later tests.
            TableCarryOverIncCurrent.Rows.Clear()
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CarryOverManage_EditsAmountAndInterval_AndDeletes_ForAmountsLike9_99()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Dim Start As Date = Today.AddDays(-20)
        ' Two items share a start date 20 days back: 9.99 first and 12.3 second.
        TableCarryOverIncome = CarryOverTable({"Salary", "", "", Start, 9.99, "USD", "1_m"}, {"Salary", "", "", Start, 12.3, "USD", "1_m"})
        Dim AfterInterval As Object() = Nothing
        Dim HeaderMenus As New List(Of Boolean)
        TestHome.OnDialog(Sub(f)
            Dim o As frmOptions = DirectCast(f, frmOptions)
            TestHome.OnDialog(Sub(g)
                Dim m As frmCarryOverManage = DirectCast(g, frmCarryOverManage)
                ' A right-click on a column header of either tab (the second one empty) opens only the
                ' header's menu, whose item resets the widths.
                For Each Grid As DataGridView In {m.dgvIncome, m.dgvExpFix}
                    m.tabIncExpFix.SelectedIndex = If(Grid Is m.dgvIncome, 0, 1)
                    Dim Header As Rectangle = Grid.GetColumnDisplayRectangle(1, True)
                    ' Widening the column first makes the reset measurable.
                    Grid.Columns(1).Width += 40
                    Cursor.Position = Grid.PointToScreen(New Point(Header.X + 5, 5))
                    m.cmnContextIncExpFix.Show(Grid, New Point(Header.X + 5, 5))
                    TestHome.CallPrivate(Grid, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, Header.X + 5, 5, 0))
                    HeaderMenus.AddRange({m.cmnContextIncExpFix.Visible, m.cmnContextHeader.Visible})
                    m.cmnResetColWidth.PerformClick()
                    m.cmnContextHeader.Close()
                    ' The reset width is DefWidthColSubCategCO times the grid width, allowing one
                    ' pixel for rounding.
                    HeaderMenus.Add(Math.Abs(Grid.Columns(1).Width - DefWidthColSubCategCO * Grid.Width) <= 1)
                Next
                m.tabIncExpFix.SelectedIndex = 0
                m.dgvIncome.ClearSelection()
                m.dgvIncome.Rows(0).Selected = True
                ' Quarterly sets the interval first. The edit dialog then overwrites it with the
                ' choice at index 5, which gives "1_y".
                m.cmnQuarterly.PerformClick()
                m.dgvIncome.ClearSelection()
                m.dgvIncome.Rows(0).Selected = True
                TestHome.OnDialog(Sub(d)
                    DirectCast(d, frmCarryOverEdit).cmbInterval.SelectedIndex = 5
                    TestHome.Click(d, "OK")
                End Sub)
                m.btnEditIncome.PerformClick()
                AfterInterval = TableCarryOverIncome.Rows(0).ItemArray
                TestHome.OnDialog(Sub(d)
                    ' Changing the amount also moves the item's date to today, as the final row
                    ' shows.
                    DirectCast(d, frmCarryOverEdit).txtAmount.Text = "10.5"
                    TestHome.Click(d, "OK")
                End Sub)
                m.btnEditIncome.PerformClick()
                m.dgvIncome.ClearSelection()
                m.dgvIncome.Rows(1).Selected = True
                ' "Yes" confirms deleting the second row, the 12.3 item.
                TestHome.OnDialog(Sub(d) TestHome.Click(d, "Yes"))
                m.btnDelIncome.PerformClick()
                m.btnOK.PerformClick()
            End Sub)
            o.btnGenManageCarryOver.PerformClick()
            o.btnOK.PerformClick()
        End Sub)
        TestHome.CallPrivate(Main, "btnOptions_Click", Nothing, EventArgs.Empty)
        ' Each grid contributes three values: the row menu stayed closed, the header menu opened,
        ' and the width was reset.
        Assert.Equal({False, True, True, False, True, True}, HeaderMenus)
        Assert.Equal({"Salary", "", "", Start, 9.99, "USD", "1_y"}, AfterInterval)
        Assert.Equal(1, TableCarryOverIncome.Rows.Count)
        Assert.Equal({"Salary", "", "", Today, 10.5, "USD", "1_y"}, TableCarryOverIncome.Rows(0).ItemArray)
        Main.Close()
        Assert.EndsWith(";10.5;USD;1_y", File.ReadAllLines(Path.Combine(Folder, "HBDaten", "CarryOverInc_90.csv")).Last())
    End Sub

    <Fact>
    Public Sub DetermineCarryOver_ListsADueDateOnlyWithoutItsBooking_ForEachIntervalCode()
        ' The due dates are stepped with the same Gregorian units each code names: days, weeks,
        ' months and years.
        Dim Cal As New Globalization.GregorianCalendar
        Dim Codes As New Dictionary(Of String, Func(Of Date, Date)) From {
            {"3_d", Function(d) Cal.AddDays(d, 3)}, {"2_w", Function(d) Cal.AddWeeks(d, 2)},
            {"3_m", Function(d) Cal.AddMonths(d, 3)}, {"1_y", Function(d) Cal.AddYears(d, 1)}}
        For Each Code In Codes
            ' Due is the last due date up to today; the next one lies after today.
            Dim Due As Date = Today.AddYears(-3)
            Do While Code.Value(Due) <= Today
                Due = Code.Value(Due)
            Loop
            For Each Booked As Boolean In {False, True}
                ' A Food booking on the same date must not count as booking the Rent item.
                Dim Bookings As DataTable = BookingTable({0, "Food", "", "", Due, 12.3, "EUR"})
                ' This booking has a different remark yet still counts, so remarks play no part in
                ' the match.
                If Booked Then Bookings.Rows.Add(1, "Rent", "Flat", "other remark", Due, 12.3, "EUR")
                ' The second item starts at the next due date, which lies after today, so it
                ' contributes nothing.
                Dim Items As DataTable = CarryOverTable({"Rent", "Flat", "", Due, 12.3, "EUR", Code.Key},
                                                        {"Rent", "Flat", "", Code.Value(Due), 12.3, "EUR", Code.Key})
                Dim Listed As DataTable = Nothing
                Determine_CarryOver(Listed, Items, Bookings)
                Assert.Equal(If(Booked, 0, 1), Listed.Rows.Count)
                ' Index 3 of a listed row holds the due date.
                If Not Booked Then Assert.Equal(Due, CDate(Listed.Rows(0)(3)))
            Next
        Next

        ' An unknown unit ends the routine after its first due date; a code without "_" lists nothing.
        Dim Old As DataTable = BookingTable({0, "Food", "", "", Today.AddYears(-9), 1.0, "EUR"})
        Dim Result As DataTable = Nothing
        Determine_CarryOver(Result, CarryOverTable({"Rent", "", "", Today.AddDays(-30), 5.0, "EUR", "1_q"},
                                                   {"Rent", "", "", Today.AddDays(-30), 6.0, "EUR", "1_d"}), Old)
        ' The single row comes from the "1_q" item's start date. The "1_d" item after it is never
        ' reached.
        Assert.Equal(1, Result.Rows.Count)
        ' Determine_CarryOver fills Result with a new table, so the earlier row does not carry
        ' over to this call.
        Determine_CarryOver(Result, CarryOverTable({"Rent", "", "", Today.AddDays(-30), 5.0, "EUR", "monthly"}), Old)
        Assert.Equal(0, Result.Rows.Count)
    End Sub

    <Fact>
    Public Sub CategWrite_ThenCategReadIn_GivesTheSameCategories()
        Dim Folder As String = TestHome.Fresh()
        ' Each DefVal array has as many entries as SubCateg, including the closing "break".
        Dim Written() As Categ = {New Categ With {.Name = "Prämie", .SubCateg = {"Q1", "Q2", "break"}, .DefVal = {12.5, 0, 0}},
                                  New Categ With {.Name = "Miete", .SubCateg = {"break"}, .DefVal = {700.25}}}
        Categ_Write(Written, Path.Combine(Folder, "KategEin.hb"))
        Dim Read() As Categ = Nothing
        Categ_ReadIn(Read, Path.Combine(Folder, "KategEin.hb"))
        Assert.Equal(2, Read.Length)
        For i As Integer = 0 To 1
            Assert.Equal(Written(i).Name, Read(i).Name)
            Assert.Equal(Written(i).SubCateg, Read(i).SubCateg)
            Assert.Equal(Written(i).DefVal, Read(i).DefVal)
        Next
    End Sub

    <Fact>
    Public Sub MainOptionsWrite_ThenMainOptionsRead_GivesTheSameOptions()
        Dim Folder As String = TestHome.Fresh()
        Dim OptFile As String = Path.Combine(Folder, "Copy.hb")
        Dim Main As frmMain = TestHome.StartMain()
        Try
            MainOptions.Language = "Deutsch"
            MainOptions.Remarks = True
            MainOptions.SaveColWidth = False
            MainOptions.SaveDefaultIncExp = False
            MainOptions.CarryOverInc = True
            MainOptions.PasswordActive = True
            ' The semicolon in the password makes the round trip cover that character too.
            MainOptions.Password = "ge;heim"
            MainOptions.ShowRewardPoints = True
            MainOptions.DefCurr.Name = "GBP"
            MainOptions.DefCurr.Factor = 1.5
            MainOptions.CurrentExchRate = False
            Dim Expected As Object() = Values()
            MainOptions_Write(OptFile)
            ' Reading a file name not written yet must change the values, so the final equality
            ' can only come from OptFile.
            MainOptions_Read(Path.Combine(Folder, "New.hb"))
            Assert.NotEqual(Expected, Values())
            MainOptions_Read(OptFile)
            Assert.Equal(Expected, Values())
        Finally
            Main.Close()
            ' A further unwritten file is read in Finally, so the test's option values do not
            ' carry over into later tests.
            MainOptions_Read(Path.Combine(Folder, "New2.hb"))
        End Try
    End Sub

    Private Shared Function Values() As Object()
        With MainOptions
            ' The order here is the order in which Expected and each later read are compared.
            Return {.Language, .Remarks, .SaveColWidth, .SaveDefaultIncExp, .CarryOverInc, .CarryOverExpFix, .PasswordActive, .Password,
                    .ShowRewardPoints, .DefCurr.Name, .DefCurr.Factor, .CurrentExchRate}
        End With
    End Function

End Class
