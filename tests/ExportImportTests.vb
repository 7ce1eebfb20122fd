''' <summary>
''' Export, backup, restore, file import and carry-over from older versions, driven through the
''' forms' own code. Mono's file dialogs are answered by typing the path into their name box and
''' clicking their button, as a user does.
''' </summary>
Public Class ExportImportTests
    ''' <summary>Runs each handler on the next modal window, in order.</summary>
    Private Shared Sub Steps(ParamArray Handlers() As Action(Of Form))
        ' With no handlers left no hook is registered, which ends the recursion.
        If Handlers.Length = 0 Then Exit Sub
        ' The wrapper registers the remaining handlers before it runs the first one. The first
        ' handler's click can open the next modal window while it is still running. For Steps(a,
        ' b), b is already waiting when a's Save click opens the message box.
        TestHome.OnDialog(Sub(f)
                              Steps(Handlers.Skip(1).ToArray())
                              Handlers(0)(f)
                          End Sub)
    End Sub

    ''' <summary>Answers a Mono file dialog with FileName, through its name box and Button (closes it if that fails).</summary>
    Private Shared Function FileAnswer(FileName As String, Button As String) As Action(Of Form)
        Return Sub(f)
                   For Each Box In AllControls(f).OfType(Of ComboBox)()
                       ' Only an exact ComboBox in editable DropDown style gets the path. Derived
                       ' combo types and DropDownList boxes are skipped, so only the name box is
                       ' typed into.
                       If Box.GetType() Is GetType(ComboBox) AndAlso Box.DropDownStyle = ComboBoxStyle.DropDown Then Box.Text = FileName
                   Next
                   TestHome.Click(f, Button)
                   ' A dialog still visible after the click has refused the path, so closing it
                   ' keeps the test from hanging on a modal window.
                   If f.Visible Then f.Close()
               End Sub
    End Function

    Private Shared Function AllControls(Parent As Control) As IEnumerable(Of Control)
        ' Depth first: each child comes before its own descendants, and Parent itself is left out.
        ' The name box sits inside nested containers, so a flat Controls list would miss it.
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Notes a message box's text in Said and presses Button (closes it if it has none).</summary>
    Private Shared Function Answer(Said As List(Of String), Button As String) As Action(Of Form)
        Return Sub(f)
                   Said.Add(TestHome.MessageText(f))
                   TestHome.Click(f, Button)
                   ' Closing a box that stays open after the click keeps a modal window from
                   ' blocking the caller.
                   If f.Visible Then f.Close()
               End Sub
    End Function

    ''' <summary>Answers every message box with OK until stopped, noting its text in Said.</summary>
    Private Shared Function Dismisser(Said As List(Of String)) As Timer
        ' A Windows Forms timer ticks on the message loop, which keeps running while a modal box
        ' is shown. Every 50 ms it can answer a box that no handler expected.
        Dim Ticker As New Timer With {.Interval = 50}
        AddHandler Ticker.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        ' Only one box is answered per tick. Exit For also stops
                                        ' the loop before Answer's close changes OpenForms while
                                        ' it is being enumerated.
                                        If f.Visible AndAlso f.Modal Then Answer(Said, "OK")(f) : Exit For
                                    Next
                                End Sub
        ' The caller must Stop the timer, or it keeps answering message boxes in later code.
        Ticker.Start()
        Return Ticker
    End Function

    Private Shared Function NewFolder() As String
        ' The "N" format gives 32 hex digits without hyphens, so each call gets its own folder and
        ' runs never see each other's files.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "hab-files-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>Backs up all data through frmExport into Folder, answering the success message.</summary>
    Private Shared Function Backup(Folder As String) As List(Of String)
        Dim Said As New List(Of String)
        ' The export mode is left as the form sets it; the file list checked after Backup shows
        ' that this mode writes a backup.
        Dim Export As New frmExport With {.StartDate = Today, .EndDate = Today}
        Export.Show()
        ' The Save dialog gets a .hbb path inside Folder, and then the success box is answered
        ' with OK and its text kept.
        Steps(FileAnswer(Folder & "/Backup_HB90_1.hbb", "Save"), Answer(Said, "OK"))
        ' Steps is registered before the click because PerformClick blocks inside the modal Save
        ' dialog until a handler answers it.
        Export.btnNext.PerformClick()
        Return Said
    End Function

    <Fact>
    Public Sub Export_Csv_HoldsThePeriodsRows_AndAnEmptyPeriodIsRefused()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Dim Folder As String = NewFolder()
        ' One row lies inside the exported month and one in the month before, so only the first
        ' may reach the file.
        TableIncome.Rows.Add(0L, "Salary", "Job", "paid", #3/5/2026#, 2500.5, "EUR")
        TableIncome.Rows.Add(1L, "Gift", "", "", #2/20/2026#, 50.0, "EUR")
        Dim Export As New frmExport With {.StartDate = #3/1/2026#, .EndDate = #3/31/2026#, .TimeFrame = ""}
        Export.Show()
        Export.rdbExport.Checked = True
        ' Format index 0 writes semicolon-separated text, as the expected lines show.
        Export.cmbFormat.SelectedIndex = 0
        Steps(FileAnswer(Folder & "/income.csv", "Save"))
        Export.btnNext.PerformClick()
        ' The header has no ID column, the amount is written unformatted (2500.5) and the date is
        ' in short form.
        Assert.Equal({"Category;Sub category;Remarks;Date;Amount;Currency", "Salary;Job;paid;3/5/2026;2500.5;EUR"},
                     File.ReadAllLines(Path.Combine(Folder, "income.csv")))

        Dim Said As New List(Of String)
        ' Index 1 selects a table that has no rows in the period, so the same click now gives the
        ' refusal message instead of a Save dialog.
        Export.cmbTable.SelectedIndex = 1
        Steps(Answer(Said, "OK"))
        Export.btnNext.PerformClick()
        Assert.Equal({"There is no data in the selected table for the chosen time frame. Export not possible."}, Said)
        Export.Close()
        Main.Close()
    End Sub

    <Fact>
    Public Sub WriteCsv_AndHtml_MaskDelimiters_AndLinkAndFormatValues()
        Dim Folder As String = NewFolder()
        Dim Table As New DataTable
        Table.Columns.Add("Name")
        Table.Columns.Add("Balance", GetType(Double))
        Table.Columns.Add("Link")
        ' The first row holds both a comma and a tab, so each delimiter run shows which of the two
        ' gets masked.
        Table.Rows.Add("a, b" & vbTab & "c", 1200.5, "http://127.0.0.1/x")
        Table.Rows.Add("d", DBNull.Value, "e")
        Table.Rows.Add("f", 3.0, DBNull.Value)
        ' Starting at True lets the assertion show that Write_CSV itself reset the flag on
        ' success.
        Dim Failed As Boolean = True
        Dim Said As New List(Of String)
        ' Any message box Write_CSV raised would block this thread; the ticker answers it, and an
        ' empty Said proves none appeared.
        Dim Ticker As Timer = Dismisser(Said)
        Write_CSV(Table, Folder & "/comma.csv", ",", Failed)
        Ticker.Stop()
        Assert.Empty(Said)
        Assert.False(Failed)
        Assert.Equal("a<comma> b" & vbTab & "c,1200.5,http://127.0.0.1/x", File.ReadAllLines(Folder & "/comma.csv")(1))
        ' An empty last field is written empty.
        Assert.Equal("f,3,", File.ReadAllLines(Folder & "/comma.csv")(3))
        Write_CSV(Table, Folder & "/tab.txt", vbTab, Failed)
        ' With a tab delimiter the roles swap: the tab becomes "<tab>" and the comma is kept.
        Assert.Equal("a, b<tab>c" & vbTab & "1200.5" & vbTab & "http://127.0.0.1/x", File.ReadAllLines(Folder & "/tab.txt")(1))
        Write_HTML(Table, Folder & "/page.html", Failed)
        Dim Html As String = File.ReadAllText(Folder & "/page.html")
        ' A Double cell is right-aligned with two decimals (1200.5 gives 1200.50), and text
        ' starting with http becomes a link showing itself.
        Assert.Contains("<td style='text-align: right'>1200.50</td><td><a href='http://127.0.0.1/x'>http://127.0.0.1/x</a></td>", Html)
        ' A DBNull cell is written as <br/>, and plain text such as "e" is not linked.
        Assert.Contains("<tr><td>d</td><td><br/></td><td>e</td></tr>", Html)
    End Sub

    <Fact>
    Public Sub WriteCsv_ThenReadCsvDef_KeepsARemarkWithALineBreakOrSemicolonInItsRecord()
        Dim Folder As String = NewFolder()
        ' The data read is pointed at the new, still empty folder before any row is added.
        HBData_Read(Folder & "/")
        ' The remark holds the file's own delimiter and an LF line break, the two things that
        ' could split a record.
        TableIncome.Rows.Add(0L, "Salary", "Job", "first;" & vbLf & "second", #3/5/2026#, 10.0, "EUR")
        TableIncome.Rows.Add(1L, "Gift", "", "", #3/6/2026#, 20.0, "EUR")
        Dim Failed As Boolean
        Directory.CreateDirectory(Folder & "/HBDaten")
        ' The file is written under the name and subfolder that HBData_Read loads for income.
        Write_CSV(TableIncome, Folder & "/HBDaten/DataIncome_90.csv", ";", Failed)
        Dim Said As New List(Of String)
        Dim Ticker As Timer = Dismisser(Said)
        HBData_Read(Folder & "/")
        Ticker.Stop()
        Try
            Assert.Empty(Said)
            Assert.Equal(2, TableIncome.Rows.Count)
            ' The LF comes back as vbNewLine, the platform line break, with the semicolon intact.
            Assert.Equal("first;" & vbNewLine & "second", TableIncome.Rows(0)("Remarks"))
            ' The second record's amount is still right, so the break inside the first remark did
            ' not split or shift records.
            Assert.Equal(20.0, TableIncome.Rows(1)("Amount"))
        Finally
            ' The shared income table is cleared even when an assertion fails, so later tests
            ' start without these rows.
            TableIncome.Rows.Clear()
        End Try
    End Sub

    <Fact>
    Public Sub Backup_WritesAllFiles_ThenRestoreFromAnotherFolderBringsThemBack()
        Dim Folder As String = NewFolder()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            ' Rows, a renamed category and an option are set so that each kind of backup file has
            ' something to bring back.
            TableIncome.Rows.Add(0L, "Salary", "Job", "kept", #3/5/2026#, 100.0, "EUR")
            TableRewPoints.Rows.Add("Miles", #3/1/2026#, 1200.0, "", "")
            CategInc(0).Name = "BackedUp"
            MainOptions.ShowRewardPoints = True
            Assert.Equal({"Backup of your data completed successfully. From now on, you can restore to this level of data via the menu point 'Home' - 'Import'."}, Backup(Folder))
            ' A backup is a .hbb file plus a folder of the same name holding the options, the
            ' three category files and the data CSVs.
            For Each Name As String In {"Backup_HB90_1.hbb", "Backup_HB90_1/MainOptions.hb", "Backup_HB90_1/KategEin.hb", "Backup_HB90_1/KategAusFix.hb",
                                        "Backup_HB90_1/KategAusVar.hb", "Backup_HB90_1/HBDaten/DataIncome_90.csv", "Backup_HB90_1/HBDaten/DataExpFix_90.csv",
                                        "Backup_HB90_1/HBDaten/DataExpVar_90.csv", "Backup_HB90_1/HBDaten/RewardPoints.csv"}
                Assert.True(File.Exists(Path.Combine(Folder, Name)), Name)
            Next
            ' The backup folder is remembered, and closing saves it with the options.
            Assert.Equal(Folder, MainOptions.BackUpPath)
            Main.Close()
            ' Closing the main window writes the options file in HomePath, and that file must now
            ' hold the backup folder.
            Assert.Contains(Folder, File.ReadAllText(HomePath & "HB90MainOpt.hb"))

            ' After a fresh start the income table is empty and reward points are hidden, so
            ' anything found afterwards can only come from the backup.
            TestHome.Fresh()
            Main = TestHome.StartMain()
            Assert.Equal(0, TableIncome.Rows.Count)
            Assert.False(MainOptions.ShowRewardPoints)
            Dim Import As New frmImport
            Import.Show()
            ' Nothing is listed until a folder is chosen below.
            Assert.Equal(0, Import.dgvBackup.RowCount)
            Import.rdbRestore.Checked = True
            ' The folder dialog is answered through the form's own fbdImport and an OK result
            ' instead of typed text.
            Steps(Sub(f)
                      Import.fbdImport.SelectedPath = Folder
                      f.DialogResult = DialogResult.OK
                  End Sub)
            Import.btnBackupPath.PerformClick()
            Assert.Equal(Folder, MainOptions.BackUpPath)
            ' The chosen folder holds one .hbb file, so one row is listed and the label uses the
            ' singular.
            Assert.Equal(1, Import.dgvBackup.RowCount)
            Assert.Equal("1 backup file found", Import.lblBackup.Text)
            Import.dgvBackup.Rows(0).Selected = True
            Steps(Sub(f) TestHome.Click(f, "OK"))
            ' The confirmation box is answered with OK, and the form hides once the restore is
            ' done.
            Import.btnImport.PerformClick()
            Assert.False(Import.Visible)
            Assert.Equal("kept", TableIncome.Rows(0)("Remarks"))
            Assert.Equal("Miles", TableRewPoints.Rows(0)("Name"))
            Assert.Equal("BackedUp", CategInc(0).Name)
            ' The restored options bring back reward points and keep the backup path.
            Assert.True(MainOptions.ShowRewardPoints)
            Assert.Equal(Folder, MainOptions.BackUpPath)
            Main.Close()
        Finally
            ' The shared option is reset even on failure, since restoring turned it on.
            MainOptions.ShowRewardPoints = False
        End Try
    End Sub

    <Fact>
    Public Sub DeleteBackup_FromTheList_RemovesFileAndFolder()
        Dim Folder As String = NewFolder()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Backup(Folder)
        Dim Import As New frmImport
        Import.Show()
        ' The list already holds the backup without choosing a folder, because Backup left its
        ' folder as the backup path.
        Assert.Equal(1, Import.dgvBackup.RowCount)
        Import.dgvBackup.Rows(0).Selected = True
        Steps(Sub(f) TestHome.Click(f, "Yes"))
        ' The context menu's delete asks first, and Yes is pressed.
        Import.cmnBackUpDel.PerformClick()
        Assert.Equal(0, Import.dgvBackup.RowCount)
        Assert.Equal("0 backup files found", Import.lblBackup.Text)
        Assert.False(File.Exists(Path.Combine(Folder, "Backup_HB90_1.hbb")))
        ' Both the .hbb file and its companion folder are gone.
        Assert.False(Directory.Exists(Path.Combine(Folder, "Backup_HB90_1")))
        Import.Close()
        Main.Close()
    End Sub

    <Fact>
    Public Sub ImportFile_WithHeadersInAnotherOrder_MatchesAndAppendsWithNewIds()
        Dim Folder As String = NewFolder()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        ' An existing row with ID 0 shows where the IDs of imported rows start.
        TableIncome.Rows.Add(0L, "Salary", "Job", "", #3/5/2026#, 100.0, "EUR")
        ' The headers are in another order, Note is not a table column, one text carries a
        ' "<semicolon>" mask and one amount is negative.
        File.WriteAllText(Folder & "/in.csv", "Amount;Date;Category;Note" & vbLf & "12.5;3/13/2026;Imported;hello<semicolon> world" & vbLf & "-7;3/14/2026;Imported;x" & vbLf)
        Dim Import As New frmImport
        Import.Show()
        Steps(FileAnswer(Folder & "/in.csv", "Open"))
        Import.btnImportPath.PerformClick()
        Dim Mapped As New List(Of String)
        Steps(Sub(f)
                  Dim Dialog As frmImportFile = DirectCast(f, frmImportFile)
                  ' The mapping dialog detected ";" from the file itself.
                  Assert.Equal(";", Dialog.FileDelimiter)
                  For Each Row As DataGridViewRow In Dialog.dgvFileFormat.Rows
                      ' Column 1 of each mapping row holds the file field proposed for one table
                      ' column, in table order.
                      Mapped.Add(CStr(Row.Cells(1).Value))
                  Next
                  ' Row 1 (Sub category) is mapped to Note and row 2 (Remarks) to nothing,
                  ' overriding the proposal.
                  Dialog.dgvFileFormat.Rows(1).Cells(1).Value = "Note"
                  Dialog.dgvFileFormat.Rows(2).Cells(1).Value = "<Nothing>"
                  TestHome.Click(f, "OK")
              End Sub)
        Import.btnImport.PerformClick()
        ' The proposal matches Category, Date and Amount by name, offers Note for Remarks and
        ' gives "<Nothing>" where no field fits.
        Assert.Equal({"Category", "<Nothing>", "Note", "Date", "Amount", "<Nothing>"}, Mapped)
        Assert.False(Import.Visible)
        Assert.Equal(3, TableIncome.Rows.Count)
        ' Appended rows get IDs 1 and 2, continuing after the existing 0.
        Assert.Equal({1L, 2L}, {TableIncome.Rows(1)("ID"), TableIncome.Rows(2)("ID")})
        ' The mask is turned back into ";", and the unmapped Remarks is empty.
        Assert.Equal({"hello; world", ""}, {TableIncome.Rows(1)("Sub category"), TableIncome.Rows(1)("Remarks")})
        ' The sign of -7 is dropped, so it is stored as 7.
        Assert.Equal({12.5, 7.0}, {TableIncome.Rows(1)("Amount"), TableIncome.Rows(2)("Amount")})
        Assert.Equal(#3/13/2026#, TableIncome.Rows(1)("Date"))
        ' With no currency field the default currency is filled in.
        Assert.Equal(MainOptions.DefCurr.Name, TableIncome.Rows(1)("Currency"))
        Main.Close()
    End Sub

    <Fact>
    Public Sub Import_RefusesAFileWithoutAmount_AndADataFileWithWrongColumnCount()
        Dim Folder As String = TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        ' Comma-separated file without an Amount column.
        File.WriteAllText(Folder & "/in.txt", "Date,Value" & vbLf & "3/1/2026,5" & vbLf)
        Dim Said As New List(Of String)
        Dim StaysOpen As Boolean
        ' The mapping dialog is opened directly with a table and a file, without frmImport.
        Dim Dialog As New frmImportFile With {.TableName = "Income", .FileName = Folder & "/in.txt"}
        Steps(Sub(f)
                  ' OK with Amount unmapped opens a message box, which the second handler answers
                  ' before this one goes on.
                  TestHome.Click(f, "OK")
                  ' Visible is read after the box is answered, which shows the refusal kept the
                  ' dialog open.
                  StaysOpen = f.Visible
                  f.Close()
              End Sub, Answer(Said, "OK"))
        Dialog.ShowDialog()
        Assert.True(StaysOpen)
        ' Closing without a successful OK leaves Cancel set.
        Assert.True(Dialog.Cancel)
        Assert.Equal(0, TableIncome.Rows.Count)

        ' This data file has three columns where the income table defines seven, so reading it is
        ' refused.
        File.WriteAllText(Folder & "/HBDaten/DataIncome_90.csv", "ID;Category;Amount" & vbLf & "0;Salary;5" & vbLf)
        Steps(Answer(Said, "OK"))
        HBData_Read(HomePath)
        Assert.Equal(0, TableIncome.Rows.Count)
        Assert.Equal({"The field 'Amount' cannot be '<Nothing>'! Please select a field for import.",
                      "File does not correspond to the defined table-format! Read-in not possible."}, Said)
        Main.Close()
    End Sub

    <Fact>
    Public Sub ImportFile_OfABackupWithALongPath_RestoresIt()
        Dim Folder As String = NewFolder()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        TableIncome.Rows.Add(0L, "Salary", "Job", "kept", #3/5/2026#, 100.0, "EUR")
        Backup(Folder)
        Main.Close()
        TestHome.Fresh()
        Main = TestHome.StartMain()
        Dim Import As New frmImport
        Import.Show()
        ' The .hbb file is picked through the Open dialog instead of the backup list.
        Steps(FileAnswer(Folder & "/Backup_HB90_1.hbb", "Open"))
        Import.btnImportPath.PerformClick()
        ' The long temp path is shortened in the label and ends with "...".
        Assert.EndsWith("...", Import.lblImportPathValue.Text)
        Steps(Sub(f) TestHome.Click(f, "OK"))
        Import.btnImport.PerformClick()
        Assert.False(Import.Visible)
        Assert.Equal("kept", TableIncome.Rows(0)("Remarks"))
        Main.Close()
    End Sub

    <Fact>
    Public Sub CarryOver_Version60FromItsDataFolder_AndVersion70FromTheParentFolder()
        Dim Folder As String = NewFolder()
        ' The older layout keeps its data in HouseholdAccountingBook/HBDaten below the chosen
        ' folder.
        Dim Data As String = Folder & "/HouseholdAccountingBook/HBDaten"
        Directory.CreateDirectory(Data)
        ' This income file has no version suffix and no ID or Remarks column, and its amount is
        ' "33.30".
        File.WriteAllText(Data & "/DataIncome.csv", "Category;Sub category;Date;Amount;Currency" & vbLf & "Old6;;3/2/2026;33.30;EUR" & vbLf)
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Dim Said As New List(Of String)
        Dim Import As New frmImport
        Import.Show()
        Import.rdbCarryOver.Checked = True
        ' Index 1 picks the older version whose files sit directly in the data folder.
        Import.cmbCarryOverVersion.SelectedIndex = 1
        Steps(Sub(f)
                  Import.fbdImport.SelectedPath = Data
                  f.DialogResult = DialogResult.OK
              End Sub, Answer(Said, "Yes"))
        Import.btnImport.PerformClick()
        Assert.False(Import.Visible)
        Assert.Equal({"The following items were found: Income: 1 items, Fixed Expenses: 0 items and Variable Expenses: 0 items. These items will be added to your current data."}, Said)
        ' The amount is read as a number, so 33.30 reads back as "33.3".
        Assert.Equal({"Old6", "33.3"}, {TableIncome.Rows(0)("Category"), CStr(TableIncome.Rows(0)("Amount"))})
        ' After carrying over, a copy of the source with the _AlreadyImp suffix exists.
        Assert.True(File.Exists(Data & "/DataIncome_AlreadyImp.csv"))

        ' This file carries the _70 suffix and an ID column but no Remarks.
        File.WriteAllText(Data & "/DataExpVar_70.csv", "ID;Category;Sub category;Date;Amount;Currency" & vbLf & "5;Old7;Fuel;3/3/2026;44.40;EUR" & vbLf)
        Dim Again As New frmImport
        Again.Show()
        Dim Success As Boolean
        Steps(Sub(f) TestHome.Click(f, "Yes"))
        ' Here Import_OldData is handed the parent folder, not the data folder; Success reports
        ' the outcome, and the Yes handler answers its confirmation.
        Again.Import_OldData(Folder, False, Success)
        Assert.True(Success)
        ' The missing Remarks comes in as an empty string.
        Assert.Equal({"Old7", "Fuel", "", "44.4"}, {TableExpVar.Rows(0)("Category"), TableExpVar.Rows(0)("Sub category"), TableExpVar.Rows(0)("Remarks"), CStr(TableExpVar.Rows(0)("Amount"))})
        ' This file gets its own _AlreadyImp copy as well.
        Assert.True(File.Exists(Data & "/DataExpVar_70_AlreadyImp.csv"))
        Again.Close()
        Main.Close()
    End Sub
End Class
