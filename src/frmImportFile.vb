''' <summary>
''' A Windows Forms dialog that maps the header fields of a delimited text file onto the columns of
''' one of the program's tables, then appends the file's data to that table. On Load it reads the
''' file's first line to find the delimiter and the header names. It then builds a grid that pairs
''' each table header with a combo box of file headers plus an empty choice, pre-selects likely
''' matches, and grades the fit to pick an explanatory message. Pressing OK reads the file again and
''' refuses an empty Amount mapping for the three money tables. It then passes the chosen headers,
''' in grid row order, to the CSV reader and hands the result to a transfer routine. TableName and
''' FileName must be set before the form loads, the caller reads Cancel afterwards, and
''' ImportFileFields is the state shared by the loading, grid and OK steps.
''' </summary>
Public Class frmImportFile
    ''' <summary>
    ''' Table key chosen by the caller. Load, Show_FormatTable and btnOK_Click compare it with
    ''' "Income", "ExpFix", "ExpVar" and "RewardPoints" to pick the grid rows, the displayed table
    ''' name, the import columns and the target table. Any other value leaves DisplayTable empty,
    ''' and no transfer routine runs.
    ''' </summary>
    Private _TableName As String
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal Value As String)
            _TableName = Value
        End Set
    End Property
    ''' <summary>
    ''' Path of the file to import. Scope_FileAccept opens it afresh each time it runs, and
    ''' btnOK_Click passes it on to Read_CSV_MatchedColums.
    ''' </summary>
    Private _FileName As String
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Set by Scope_FileAccept from the file's first line. That function never clears it, so a
    ''' value found once stays in place. An unset (Nothing) value compares equal to "" in VB, so it
    ''' counts as "no delimiter".
    ''' </summary>
    Private _FileDelimiter As String
    Public Property FileDelimiter() As String
        Get
            Return _FileDelimiter
        End Get
        Set(ByVal Value As String)
            _FileDelimiter = Value
        End Set
    End Property
    ''' <summary>
    ''' Result flag that the caller reads after the form closes. Load sets it True, so closing the
    ''' window any other way reports a cancel; only btnOK_Click clears it, and an empty Amount
    ''' mapping sets it back to True.
    ''' </summary>
    Private _Cancel As Boolean
    Public Property Cancel() As Boolean
        Get
            Return _Cancel
        End Get
        Set(ByVal Value As Boolean)
            _Cancel = Value
        End Set
    End Property
    ''' <summary>
    ''' Header names split from the file's first line, followed by one extra last entry holding
    ''' "&lt;Nothing&gt;" or "&lt;Leer&gt;". Its upper bound therefore equals the number of file
    ''' fields: "Date;Amount;Notes" gives three names plus the placeholder, with UBound 3. It
    ''' supplies the combo box items and the default mappings.
    ''' </summary>
    Private ImportFileFields() As String

    ''' <summary>
    ''' Order matters: Scope_FileAccept must fill ImportFileFields before Show_FormatTable builds
    ''' the grid, and the grid must be filled before the match checks read its cells. The only
    ''' result is the text of lblMessage. With no grid rows, lblMessage keeps whatever text it
    ''' already had.
    ''' </summary>
    Private Sub frmImportFile_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' This subroutine decides what to display in this form and whatever 
        ' the file matches the table, with regard to the fields.
        Dim I, J As Int32
        ' Three grades, read in this order: _100 when every row maps to the identically named file
        ' header, _20 when no row maps to the placeholder, and _0 when every row maps to the
        ' placeholder.
        Dim TablesMatch_100, TablesMatch_20, TablesMatch_0 As Boolean
        Dim DisplayTable As String

        TablesMatch_100 = False
        TablesMatch_20 = False
        TablesMatch_0 = False
        DisplayTable = ""

        ' Set the language in the window.
        SetLanguageImportFile()
        Cancel = True
        ' A valid delimiter was found in Scope_FileAccept.
        If Scope_FileAccept() Then
            ' If there is a dropdown list for importing to do.
            If Not IsNothing(ImportFileFields) Then
                ' After a True result the array holds at least one split field plus the
                ' placeholder, so this bound is at least 1 here.
                If UBound(ImportFileFields) >= 0 Then
                    ' The general set-up of the 'dgvFileFormat' data grid view is done here.
                    Show_FormatTable()
                End If
            End If

            ' DisplayTable only names the table inside the messages below. An unknown TableName
            ' leaves it "", and the quotes in the message stay empty.
            If TableName = "Income" Then
                Select Case mdlDataInOut.MainOptions.Language
                    Case "Deutsch"
                        DisplayTable = "Einkommen"
                    Case "English"
                        DisplayTable = "Income"
                    Case Else
                        DisplayTable = "Income"
                End Select
            ElseIf TableName = "ExpFix" Then
                Select Case mdlDataInOut.MainOptions.Language
                    Case "Deutsch"
                        DisplayTable = "Fixe Ausgaben"
                    Case "English"
                        DisplayTable = "Fixed Expenses"
                    Case Else
                        DisplayTable = "Fixed Expenses"
                End Select
            ElseIf TableName = "ExpVar" Then
                Select Case mdlDataInOut.MainOptions.Language
                    Case "Deutsch"
                        DisplayTable = "Variable Ausgaben"
                    Case "English"
                        DisplayTable = "Variable Expenses"
                    Case Else
                        DisplayTable = "Variable Expenses"
                End Select
            ElseIf TableName = "RewardPoints" Then
                Select Case mdlDataInOut.MainOptions.Language
                    Case "Deutsch"
                        DisplayTable = "Punktekonten"
                    Case "English"
                        DisplayTable = "Reward Point Accounts"
                    Case Else
                        DisplayTable = "Reward Point Accounts"
                End Select
            End If


            ' Check whatever the file matches the table, with regard to the fields.
            ' Then, prepare a message box text accordingly.
            ' Are there any table header rows?
            If dgvFileFormat.RowCount > 0 Then
                ' Do the table headers match with the headers of the file?
                If Not IsNothing(ImportFileFields) Then
                    ' Because of the trailing placeholder, UBound counts the file fields. So 5
                    ' table rows and the file line "a;b;c;d;e" (UBound 5) take this branch, while
                    ' a 6-field file takes the Else branch.
                    If dgvFileFormat.RowCount = UBound(ImportFileFields) Then ' Effectively, if the count of the table and file headers is equal.
                        ' Perfect matching of table and file headers.
                        TablesMatch_100 = True
                        ' Any table headers do not match.
                        TablesMatch_20 = True
                        ' Compares each row's table header text with the file header chosen for
                        ' it. Row "Amount" mapped to file header "Amount" passes; row "Betrag"
                        ' mapped to "Amount" fails and stops the loop with _100 False.
                        For I = 0 To dgvFileFormat.RowCount - 1
                            ' Look and find if the table header is equal to the file header at the same index.
                            If dgvFileFormat.Rows(I).Cells(0).Value.ToString = dgvFileFormat.Rows(I).Cells(1).Value.ToString Then
                                TablesMatch_100 = True
                            Else
                                TablesMatch_100 = False
                                Exit For
                            End If
                        Next
                        ' Any table header does not match with the corresponding file header.
                        If Not TablesMatch_100 Then
                            ' Reached only when some row differs. _20 ends True if no row is
                            ' mapped to the placeholder, and the loop stops at the first row that
                            ' is. If _100 stayed True, _20 keeps its earlier True but is never
                            ' read.
                            For I = 0 To dgvFileFormat.RowCount - 1
                                ' Check, if the row contains "<Nothing>", "<Leer>" or not.
                                If dgvFileFormat.Rows(I).Cells(1).Value.ToString <> "<Nothing>" And dgvFileFormat.Rows(I).Cells(1).Value.ToString <> "<Leer>" Then
                                    ' Any file header has not an "empty" value.
                                    TablesMatch_20 = True
                                Else
                                    ' Any file header has an "empty" value.
                                    TablesMatch_20 = False
                                    Exit For
                                End If
                            Next
                        End If
                        ' With at least one row on the placeholder, this decides whether all rows
                        ' are on it (_0 True) or only some (_0 False). For example, 5 rows with
                        ' only row 2 on "<Nothing>" give _0 False and the "does not match
                        ' completely" text.
                        If Not TablesMatch_20 Then
                            ' There is probably no header in the file, or the values of all file headers are missing.
                            ' If the latter is true, nothing would be shown in the file dropdown menus.
                            TablesMatch_0 = False

                            For I = 0 To dgvFileFormat.RowCount - 1
                                ' Check, if the row contains "<Nothing>", "<Leer>" or not.
                                If dgvFileFormat.Rows(I).Cells(1).Value.ToString = "<Nothing>" Or dgvFileFormat.Rows(I).Cells(1).Value.ToString = "<Leer>" Then
                                    ' The whole row of the file set to "empty".
                                    TablesMatch_0 = True
                                Else
                                    ' Not all file headers set to "empty".
                                    TablesMatch_0 = False
                                    Exit For
                                End If
                            Next
                        End If
                        ' The ElseIf chain tests the flags in fixed order, so the first grade that
                        ' holds picks the message and later flags are ignored.
                        If TablesMatch_100 Then
                            Select Case mdlDataInOut.MainOptions.Language
                                Case "Deutsch"
                                    lblMessage.Text = "Das Format der Importdatei entspricht zu 100% dem Format der gewählten Tabelle '" & DisplayTable & "'. Wenn Sie OK geklickt haben, werden die Daten an die bestehende Tabelle angehängt. Die derzeitigen Daten in der selektierten Tabelle bleiben davon unberührt."
                                Case "English"
                                    lblMessage.Text = "The format of the import file matches 100% to the format of the selected table '" & DisplayTable & "'. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                                Case Else
                                    lblMessage.Text = "The format of the import file matches 100% to the format of the selected table '" & DisplayTable & "'. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                            End Select
                        ElseIf TablesMatch_20 Then
                            Select Case mdlDataInOut.MainOptions.Language
                                Case "Deutsch"
                                    lblMessage.Text = "Das Format der Importdatei entspricht fast dem Format der gewählten Tabelle '" & DisplayTable & "'. Bitte überprüfen Sie unten die Zuordnung der einzelnen Felder und nehmen Sie gegebenenfalls Änderungen vor. Sollten Sie bestimmte Felder nicht importieren wollen, wählen Sie '<Leer>' aus dem entsprechenden Drop Down Menüs. Wenn Sie OK geklickt haben, werden die Daten an die bestehende Tabelle angehängt. Die derzeitigen Daten in der selektierten Tabelle bleiben davon unberührt."
                                Case "English"
                                    lblMessage.Text = "The format of the import file does almost match the format of the selected table '" & DisplayTable & "'. Please review the mapping between the fields below and make changes if required. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                                Case Else
                                    lblMessage.Text = "The format of the import file does almost match the format of the selected table '" & DisplayTable & "'. Please review the mapping between the fields below and make changes if required. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                            End Select
                        ElseIf Not TablesMatch_0 Then
                            ' Not all file headers are set to "empty".
                            Select Case mdlDataInOut.MainOptions.Language
                                Case "Deutsch"
                                    lblMessage.Text = "Das Format der Importdatei entspricht nicht komplett dem Format der gewählten Tabelle '" & DisplayTable & "'. Bitte selektieren Sie welche Felder in welche Tabellenzellen importiert werden sollen. Sollten Sie bestimmte Felder nicht importieren wollen, wählen Sie '<Leer>' aus dem entsprechenden Drop Down Menüs. Wenn Sie OK geklickt haben, werden die Daten an die bestehende Tabelle angehängt. Die derzeitigen Daten in der selektierten Tabelle bleiben davon unberührt."
                                Case "English"
                                    lblMessage.Text = "The format of the import file does not match completely to the format of the selected table '" & DisplayTable & "'. Please select which fields should be imported under which headers of the table. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                                Case Else
                                    lblMessage.Text = "The format of the import file does not match completely to the format of the selected table '" & DisplayTable & "'. Please select which fields should be imported under which headers of the table. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                            End Select
                        Else
                            Select Case mdlDataInOut.MainOptions.Language
                                Case "Deutsch"
                                    lblMessage.Text = "Das Format der Importdatei entspricht in keinerlei Weise dem Format der gewählten Tabelle '" & DisplayTable & "'. Bitte selektieren Sie welche Felder in welche Tabellenzellen importiert werden sollen. Sollten Sie bestimmte Felder nicht importieren wollen, wählen Sie '<Leer>' aus dem entsprechenden Drop Down Menüs. Wenn Sie OK geklickt haben, werden die Daten an die bestehende Tabelle angehängt. Die derzeitigen Daten in der selektierten Tabelle bleiben davon unberührt."
                                Case "English"
                                    lblMessage.Text = "The format of the import file does not match in any way to the format of the selected table '" & DisplayTable & "'. Please select which fields should be imported under which headers of the table. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                                Case Else
                                    lblMessage.Text = "The format of the import file does not match in any way to the format of the selected table '" & DisplayTable & "'. Please select which fields should be imported under which headers of the table. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                            End Select
                        End If
                    Else
                        ' TableFields.Length <> ImportFileFields.Length

                        ' There is probably no header in the file, or the values of all file headers are missing.
                        ' If the latter is true, nothing would be shown in the file dropdown menus.
                        TablesMatch_0 = False

                        ' Same all-placeholder test as above, used when the counts differ. No
                        ' header comparison is made in this case, so the best possible text here
                        ' is "does not match completely".
                        For I = 0 To dgvFileFormat.RowCount - 1
                            ' Check, if the row contains "<Nothing>", "<Leer>" or not.
                            If dgvFileFormat.Rows(I).Cells(1).Value.ToString = "<Nothing>" Or dgvFileFormat.Rows(I).Cells(1).Value.ToString = "<Leer>" Then
                                ' The whole row of the file set to "empty".
                                TablesMatch_0 = True
                            Else
                                ' Not all file headers set to "empty".
                                TablesMatch_0 = False
                                Exit For
                            End If
                        Next
                        ' The partial-match text appears if any row has a real file header;
                        ' otherwise the "does not match in any way" text appears.
                        If Not TablesMatch_0 Then
                            ' Not all file headers are set to "empty".
                            Select Case mdlDataInOut.MainOptions.Language
                                Case "Deutsch"
                                    lblMessage.Text = "Das Format der Importdatei entspricht nicht komplett dem Format der gewählten Tabelle '" & DisplayTable & "'. Bitte selektieren Sie welche Felder in welche Tabellenzellen importiert werden sollen. Sollten Sie bestimmte Felder nicht importieren wollen, wählen Sie '<Leer>' aus dem entsprechenden Drop Down Menüs. Wenn Sie OK geklickt haben, werden die Daten an die bestehende Tabelle angehängt. Die derzeitigen Daten in der selektierten Tabelle bleiben davon unberührt."
                                Case "English"
                                    lblMessage.Text = "The format of the import file does not match completely to the format of the selected table '" & DisplayTable & "'. Please select which fields should be imported under which headers of the table. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                                Case Else
                                    lblMessage.Text = "The format of the import file does not match completely to the format of the selected table '" & DisplayTable & "'. Please select which fields should be imported under which headers of the table. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                            End Select
                        Else
                            Select Case mdlDataInOut.MainOptions.Language
                                Case "Deutsch"
                                    lblMessage.Text = "Das Format der Importdatei entspricht in keinerlei Weise dem Format der gewählten Tabelle '" & DisplayTable & "'. Bitte selektieren Sie welche Felder in welche Tabellenzellen importiert werden sollen. Sollten Sie bestimmte Felder nicht importieren wollen, wählen Sie '<Leer>' aus dem entsprechenden Drop Down Menüs. Wenn Sie OK geklickt haben, werden die Daten an die bestehende Tabelle angehängt. Die derzeitigen Daten in der selektierten Tabelle bleiben davon unberührt."
                                Case "English"
                                    lblMessage.Text = "The format of the import file does not match in any way to the format of the selected table '" & DisplayTable & "'. Please select which fields should be imported under which headers of the table. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                                Case Else
                                    lblMessage.Text = "The format of the import file does not match in any way to the format of the selected table '" & DisplayTable & "'. Please select which fields should be imported under which headers of the table. If you do not want to import certain fields, please select '<Nothing>' from the corresponding drop-down menus. After you press OK, the data will be added to the existing table. Current data in the selected table will be unaffected."
                            End Select
                        End If
                    End If
                End If
            End If
        Else
            ' Reached when Scope_FileAccept returns False, either because the first line held no
            ' tab, semicolon or comma, or because reading failed after its exception text was
            ' shown. The grid stays empty and Cancel stays True.
            Select Case mdlDataInOut.MainOptions.Language
                Case "Deutsch"
                    lblMessage.Text = "In der gewӓhlten Datei wurde kein akzeptables Trennzeichen (Tab, Semikolon oder Komma) gefunden. Einlesen der Datei ist nicht mӧglich...Bitte wӓhlen Sie eine andere Datei."
                Case "English"
                    lblMessage.Text = "In the selected file, no valid delimiter (tab, semicolon or comma) was found. Read in of the file is not possible...Please select a different file."
                Case Else
                    lblMessage.Text = "In the selected file, no valid delimiter (tab, semicolon or comma) was found. Read in of the file is not possible...Please select a different file"
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Re-runs Scope_FileAccept so the file is read again, checks the Amount mapping and builds an
    ''' empty typed DataTable. It hands that table and the grid's mappings to
    ''' Read_CSV_MatchedColums, then appends the result to the selected table through one of two
    ''' transfer routines. Every path except the failed Amount check closes the form.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim TableHeaders() As String
        Dim I As Int32
        Dim ImportTable As New DataTable
        Dim DoNotMatchImportTable As Boolean

        DoNotMatchImportTable = False

        ' Rereading rebuilds ImportFileFields and confirms the delimiter. A file that became
        ' unreadable since Load now takes the Else branch, which sets Cancel and closes.
        If Scope_FileAccept() Then
            Cancel = False
            ' Before start the import data from the chosen file, it is checked, if the "Amount" field of both tables were set to anything else than "<Nothing>" or "<Leer>".
            If TableName = "Income" Or TableName = "ExpFix" Or TableName = "ExpVar" Then
                ' Only the first row whose table header is "Amount" or "Betrag" is checked. An
                ' empty mapping there shows the message and returns; a real mapping ends the
                ' search. A grid without such a row passes without a check.
                If dgvFileFormat.Rows.Count > 0 Then
                    For I = 0 To dgvFileFormat.RowCount - 1
                        If dgvFileFormat.Rows(I).Cells(0).Value = "Amount" Or dgvFileFormat.Rows(I).Cells(0).Value = "Betrag" Then
                            If dgvFileFormat.Rows(I).Cells(1).Value = "<Nothing>" Or dgvFileFormat.Rows(I).Cells(1).Value = "<Leer>" Then
                                Select Case mdlDataInOut.MainOptions.Language
                                    Case "Deutsch"
                                        MsgBox("Das Feld 'Betrag' kann nicht '<Leer>' sein! Bitte wählen Sie ein Feld für den Import aus.", , mdlDataInOut.MsgTitle)
                                    Case "English"
                                        MsgBox("The field 'Amount' cannot be '<Nothing>'! Please select a field for import.", , mdlDataInOut.MsgTitle)
                                    Case Else
                                        MsgBox("The field 'Amount' cannot be '<Nothing>'! Please select a field for import.", , mdlDataInOut.MsgTitle)
                                End Select
                                ' Selecting the cell points the user at the row to fix. Returning
                                ' before Me.Close keeps the form open for a new choice.
                                dgvFileFormat.Rows(I).Cells(0).Selected = True
                                Cancel = True
                                Return
                            Else
                                ' Fine!
                                Exit For
                            End If
                        End If
                    Next I
                End If
            End If

            ' Define the headers of the import table datatable variable.
            If TableName = "Income" Or TableName = "ExpFix" Or TableName = "ExpVar" Then
                ' An upper bound of Count - 2 gives one slot per TableIncome column except one.
                ' This matches the grid, which Show_FormatTable built from TableIncomeView without
                ' its first column. A table with 7 columns, for instance, gives slots 0 to 5, six
                ' slots for the six import columns below.
                ReDim TableHeaders(0 To mdlDataInOut.TableIncome.Columns.Count - 2)

                ' TableHeaders slots line up with this column order: slot 0 holds the file header
                ' chosen for the first grid row, slot 1 the one for the second row, and so on.
                ImportTable.Columns.Add("Category")
                ImportTable.Columns.Add("Sub category")
                ImportTable.Columns.Add("Remarks")
                ImportTable.Columns.Add("Date")
                ImportTable.Columns.Add("Amount")
                ImportTable.Columns.Add("Currency")
                ' Define types of import table columns to avoid typing problems.
                ImportTable.Columns(3).DataType = GetType(DateTime)
                ' Date and Amount get their types here so imported values become DateTime and
                ' Double rather than text. Indexes 3 and 4 follow the Add order above.
                ImportTable.Columns(4).DataType = GetType(Double)
            Else
                ' Here the upper bound is Count - 1, one slot per TableRewPoints column, to be set
                ' against the five fixed reward-point rows of the grid.
                ReDim TableHeaders(0 To mdlDataInOut.TableRewPoints.Columns.Count - 1)

                ImportTable.Columns.Add("Name")
                ImportTable.Columns.Add("Date")
                ImportTable.Columns.Add("Balance")
                ImportTable.Columns.Add("Link")
                ImportTable.Columns.Add("Notes")
                ' Define types of import table columns to avoid typing problems.
                ImportTable.Columns(1).DataType = GetType(DateTime)
                ' Same typing for Date and Balance, which are indexes 1 and 2 in the Add order.
                ImportTable.Columns(2).DataType = GetType(Double)
            End If

            ' The headers of the sub tables and the import table must match!
            If Not IsNothing(TableHeaders) Then
                ' TableHeaders was just given bounds by ReDim, so the IsNothing test passes. The
                ' slots are filled only when their count equals the grid's row count; otherwise
                ' every slot stays Nothing and is passed on that way.
                If UBound(TableHeaders) >= 0 And UBound(TableHeaders) = dgvFileFormat.Rows.Count - 1 Then
                    For I = 0 To UBound(TableHeaders)
                        ' Each slot takes the file header name, or the placeholder, chosen in the
                        ' combo box of the same row.
                        TableHeaders(I) = dgvFileFormat.Rows(I).Cells(1).Value
                    Next
                End If

                ' Import the raw data from the file.
                Read_CSV_MatchedColums(ImportTable, FileName, True, FileDelimiter, TableHeaders)
                ' Add the imported data to the selected table.
                If TableName = "Income" Then
                    ' Income, ExpFix and ExpVar share one transfer routine and the six-column
                    ' layout; reward points use the other routine.
                    TransferTable_90_Int_90_Add(ImportTable, TableIncome)
                ElseIf TableName = "ExpFix" Then
                    TransferTable_90_Int_90_Add(ImportTable, TableExpFix)
                ElseIf TableName = "ExpVar" Then
                    TransferTable_90_Int_90_Add(ImportTable, TableExpVar)
                ElseIf TableName = "RewardPoints" Then
                    TransferTable_Int_Table_Add(ImportTable, TableRewPoints)
                End If
            End If
        Else
            ' Nothing reasonable chosen.
            Cancel = True
        End If
        ' Close runs both after an import and after a failed Scope_FileAccept; the caller tells
        ' the two apart through Cancel.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Only the window title is localized here; the other texts are set where they are used. Any
    ''' language other than "Deutsch" gets the English title.
    ''' </summary>
    Private Sub SetLanguageImportFile()
        Select Case mdlDataInOut.MainOptions.Language
            Case "Deutsch"
                Me.Text = "Datei importieren..."
            Case "English"
                Me.Text = "Import file..."
            Case Else
                Me.Text = "Import file..."
        End Select
    End Sub
    ''' <summary>
    ''' Builds a two-column grid. Column 0 lists the target table's headers as text, and column 1 is
    ''' a combo box listing ImportFileFields, with a default file header chosen for each row. Load
    ''' calls it only after Scope_FileAccept has filled ImportFileFields.
    ''' </summary>
    Private Sub Show_FormatTable()
        ' The general set-up of the 'dgvFileFormat' data grid view is done here.
        Dim I, J As Int32
        ' Filled with items before it is added to the grid, so every row's combo cell offers the
        ' same list.
        Dim FileColumn As New DataGridViewComboBoxColumn

        ' Leaves a single text column; each Rows.Add below passes one value for that column, and
        ' the combo column is appended afterwards.
        dgvFileFormat.ColumnCount = 1

        Select Case mdlDataInOut.MainOptions.Language
            Case "Deutsch"
                dgvFileFormat.Columns(0).Name = "Tabellenüberschriften"
                FileColumn.Name = "Dateiüberschriften"
            Case "English"
                dgvFileFormat.Columns(0).Name = "Table Headers"
                FileColumn.Name = "File Headers"
            Case Else
                dgvFileFormat.Columns(0).Name = "Table Headers"
                FileColumn.Name = "File Headers"
        End Select

        ' Reward points get five fixed row names in the user's language, and only when
        ' TableRewPointsView has columns. Every other TableName takes its rows from
        ' TableIncomeView.
        If TableName = "RewardPoints" Then
            ' The main header is "Reward Point Accounts". Look, if such a header is existed and if any data is in it.
            If TableRewPointsView.Columns.Count > 0 Then
                Select Case mdlDataInOut.MainOptions.Language
                    Case "Deutsch"
                        dgvFileFormat.Rows.Add("Name")
                        dgvFileFormat.Rows.Add("Datum")
                        dgvFileFormat.Rows.Add("Punktestand")
                        dgvFileFormat.Rows.Add("Link")
                        dgvFileFormat.Rows.Add("Bemerkungen")
                    Case "English"
                        dgvFileFormat.Rows.Add("Name")
                        dgvFileFormat.Rows.Add("Date")
                        dgvFileFormat.Rows.Add("Balance")
                        dgvFileFormat.Rows.Add("Link")
                        dgvFileFormat.Rows.Add("Notes")
                    Case Else
                        dgvFileFormat.Rows.Add("Name")
                        dgvFileFormat.Rows.Add("Date")
                        dgvFileFormat.Rows.Add("Balance")
                        dgvFileFormat.Rows.Add("Link")
                        dgvFileFormat.Rows.Add("Notes")
                End Select
            End If
        Else
            ' The table headers are taken from the columns of TableIncomeView, without the first one.
            If TableIncomeView.Columns.Count > 0 Then
                ' Starting at index 1 skips the view's first column. A view with columns A, B and
                ' C gives two rows, B and C.
                For I = 1 To TableIncomeView.Columns.Count - 1
                    dgvFileFormat.Rows.Add(TableIncomeView.Columns(I).ColumnName)
                Next
            End If
        End If

        ' Add values to the new combo box.
        If Not IsNothing(ImportFileFields) Then
            If UBound(ImportFileFields) >= 0 Then
                For I = 0 To UBound(ImportFileFields)
                    FileColumn.Items.Add(ImportFileFields(I))
                Next I
            End If
        End If

        ' Add the combo box column after the first table column.
        dgvFileFormat.Columns.Add(FileColumn)
        If Not IsNothing(ImportFileFields) Then
            ' The bound must exceed 0, meaning at least one real file header besides the
            ' placeholder. With only the placeholder, the combo cells are left without a value.
            If UBound(ImportFileFields) > 0 Then
                For I = 0 To dgvFileFormat.Rows.Count - 1
                    ' Set the field from the file, which match the best to the possible ones in the table,
                    ' as the default value in the dropdown menu.
                    For J = 0 To UBound(ImportFileFields)
                        ' Seach for the same words...
                        If Match_HeaderTitles(dgvFileFormat.Rows(I).Cells(0).Value, ImportFileFields(J)) Then
                            ' Match detected!
                            dgvFileFormat.Rows(I).Cells(1).Value = ImportFileFields(J)
                            ' The first matching file header wins and later entries are not tried.
                            ' Nothing stops two rows from defaulting to the same file header.
                            Exit For
                        Else
                            ' Each miss sets the placeholder, and a later hit overwrites it, so a
                            ' row that matches nothing ends on the placeholder. For row "Amount"
                            ' with entries {"Kategorie","Amount","<Nothing>"}, J=0 misses and sets
                            ' "<Nothing>". Then J=1, if Match_HeaderTitles returns True, sets
                            ' "Amount" and leaves the loop.
                            dgvFileFormat.Rows(I).Cells(1).Value = ImportFileFields(UBound(ImportFileFields))
                        End If
                    Next J
                Next I
            End If
        End If

        ' Set the widths of the data grid view columns.
        dgvFileFormat.Columns(0).Width = 185
        ' Both columns get the same fixed width in pixels.
        dgvFileFormat.Columns(1).Width = 185
    End Sub
    ''' <summary>
    ''' Returns True when the first line holds a tab, semicolon or comma, or when FileDelimiter
    ''' already held a value. As side effects it sets FileDelimiter and rebuilds ImportFileFields
    ''' from that line with the placeholder appended. Load and btnOK_Click both call it and rely on
    ''' these side effects.
    ''' </summary>
    Private Function Scope_FileAccept() As Boolean
        ' Define the delmiters of the file.
        Dim File As System.IO.FileStream
        Dim File_Reader As System.IO.StreamReader
        Dim File_String As String

        File_String = ""
        ' The result starts False, so any exception caught below yields False.
        Scope_FileAccept = False

        Try
            ' Opened read-only. If opening throws, File stays Nothing and the Finally block skips
            ' closing it.
            File = New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            File_Reader = New System.IO.StreamReader(File)
            File_String = File_Reader.ReadLine()
            ' Tab is preferred over semicolon, and semicolon over comma: the line
            ' "Date;Amount,EUR" gives ";" and the fields "Date" and "Amount,EUR". An empty file
            ' makes ReadLine return Nothing, so Contains throws and the Catch shows the message
            ' while the result stays False.
            If File_String.Contains(Chr(9)) Then
                FileDelimiter = Chr(9)
            ElseIf File_String.Contains(";") Then
                FileDelimiter = ";"
            ElseIf File_String.Contains(",") Then
                FileDelimiter = ","
            End If

            ' Split returns at least one element, so a True result always leaves at least one file
            ' field in the array.
            If FileDelimiter <> "" Then
                Scope_FileAccept = True

                ' Split the first lines into the array.
                ImportFileFields = Split(File_String, FileDelimiter)
            End If

            ' Add one entry for the "<Nothing>"/"<Leer>" entry of the following drop down menu.
            If Not IsNothing(ImportFileFields) Then
                ' Grows the array by one slot at the end and keeps the split headers, so bounds 0
                ' to 2 become 0 to 3.
                If UBound(ImportFileFields) >= 0 Then
                    ReDim Preserve ImportFileFields(0 To UBound(ImportFileFields) + 1)
                Else
                    ReDim ImportFileFields(0 To 0)
                End If
            Else
                ' When no delimiter was found and the array was never set, it gets a single slot
                ' that holds only the placeholder.
                ReDim ImportFileFields(0 To 0)
            End If

            ' The last slot becomes the placeholder in the user's language. The checks in Load and
            ' btnOK_Click accept both spellings.
            Select Case mdlDataInOut.MainOptions.Language
                Case "Deutsch"
                    ImportFileFields(UBound(ImportFileFields)) = "<Leer>"
                Case "English"
                    ImportFileFields(UBound(ImportFileFields)) = "<Nothing>"
                Case Else
                    ImportFileFields(UBound(ImportFileFields)) = "<Nothing>"
            End Select


            ' Closing the reader also closes its underlying FileStream; the Finally block covers
            ' the paths where an exception skipped this line.
            File_Reader.Close()

        Catch ex As Exception
            ' The exception text is the only detail shown. The caller just sees False, so Load
            ' then shows its delimiter message as well.
            MsgBox(ex.Message, , mdlDataInOut.MsgTitle)
        Finally
            ' Runs on every path, so the file handle is released even when reading failed.
            If Not IsNothing(File) Then File.Close()
        End Try
    End Function
End Class
