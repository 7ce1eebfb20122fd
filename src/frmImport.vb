' Lets the user bring data back in by one of three modes chosen with radio buttons: restore a
' backup picked from the grid, carry over tables from an older program folder, or import a
' CSV/text or .hbb file. Load puts the form in import mode and fills the grid with
' Show_BackupImport. Only then does it run SetLanguageImport, which creates the tooltips that the
' path buttons later index and calls Show_BackupCount on the filled grid. btnImport_Click routes
' the chosen mode to frmImportConfirm, frmImportFile or Import_OldData. It closes this form once
' that step reports no cancel or success. Paths are shared through MainOptions and ImportFileName.
Imports System.IO
Imports System.ComponentModel

Public Class frmImport

    ''' <summary>
    ''' Six tooltips, indices 0 to 5, created by SetLanguageImport; the array is Nothing before
    ''' that, so the handlers that call ttpButtons(2) and ttpButtons(5) depend on Load having run
    ''' SetLanguageImport. Index 2 belongs to the import path label and index 5 to the backup path
    ''' label.
    ''' </summary>
    Private ttpButtons() As ToolTip
    ''' <summary>
    ''' Full path of the file picked in btnImportPath_Click. The label may show a shortened copy
    ''' ending in "...", so the import decision and the truncation in lblImportPathValue_TextChanged
    ''' read this field, not the label text. It stays empty until a file is picked.
    ''' </summary>
    Dim ImportFileName As String = ""

    ''' <summary>
    ''' Sets the starting layout, then fills the grid before SetLanguageImport, because
    ''' SetLanguageImport calls Show_BackupCount, which counts the grid rows; swapping the two calls
    ''' would show the count from before the grid was filled.
    ''' </summary>
    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Setting the radio buttons raises their CheckedChanged handlers; the explicit Enabled
        ' assignments around them settle the starting layout so it does not depend on which
        ' handlers ran or in which order.
        rdbRestore.Checked = False
        lblBackupPath.Enabled = False
        lblBackupPathValue.Enabled = False
        btnBackupPath.Enabled = False
        ' Assigning the text raises lblBackupPathValue_TextChanged, which shortens a path too wide
        ' for the label.
        lblBackupPathValue.Text = MainOptions.BackUpPath

        rdbCarryOver.Checked = False
        rdbImport.Checked = True
        cmbCarryOverVersion.Enabled = False
        lblImportPath.Enabled = True
        lblImportPathValue.Enabled = True
        btnImportPath.Enabled = True
        lblImportTable.Enabled = True
        cmbImportTable.Enabled = True

        Show_BackupImport()

        SetLanguageImport()

        ' The delete context menu is attached only when backups were listed at load time; the
        ' later refreshes in btnBackupPath_Click and cmnBackUpDel_Click do not attach or remove
        ' it.
        If (dgvBackup.RowCount > 0) Then
            dgvBackup.ContextMenuStrip = cmnContextBackup
        End If
    End Sub

    ''' <summary>
    ''' Does not read rdbRestore.Checked, so whenever it fires it applies the restore layout: the
    ''' backup path controls are enabled and the carry-over version and import file controls are
    ''' disabled. It also runs when dgvBackup_Click checks the button.
    ''' </summary>
    Private Sub rdbRestore_CheckedChanged(sender As Object, e As EventArgs) Handles rdbRestore.CheckedChanged
        lblBackupPath.Enabled = True
        lblBackupPathValue.Enabled = True
        btnBackupPath.Enabled = True

        cmbCarryOverVersion.Enabled = False
        lblImportPath.Enabled = False
        lblImportPathValue.Enabled = False
        btnImportPath.Enabled = False
        lblImportTable.Enabled = False
        cmbImportTable.Enabled = False
    End Sub

    ''' <summary>
    ''' Shortens an overlong backup path for display. When the full text measures wider than the
    ''' label, a prefix of MainOptions.BackUpPath grows one character at a time until the prefix
    ''' plus "www" reaches the label width; the three wide letters reserve room for the "..." that
    ''' replaces them. For a label 200 pixels wide, if the first 30 characters plus "www" first
    ''' reach 200, the label shows those 30 characters followed by "...".
    ''' </summary>
    Private Sub lblBackupPathValue_TextChanged(sender As Object, e As EventArgs) Handles lblBackupPathValue.TextChanged
        Dim i As Integer
        Dim StringMeasure As Graphics = lblBackupPathValue.CreateGraphics
        Dim CString As String = ""

        If (StringMeasure.MeasureString(lblBackupPathValue.Text, lblBackupPathValue.Font).Width > lblBackupPathValue.Width) Then
            ' The prefix is cut from MainOptions.BackUpPath rather than from the current text, so
            ' every assignment to this label must use that path, as Load and btnBackupPath_Click
            ' do. If even the whole path plus "www" stays narrower, the loop ends with the whole
            ' path.
            For i = 0 To MainOptions.BackUpPath.Length - 1
                CString = MainOptions.BackUpPath.Substring(0, i + 1)
                If (StringMeasure.MeasureString(CString & "www", lblBackupPathValue.Font).Width >= lblBackupPathValue.Width) Then
                    Exit For
                End If
            Next

            ' Setting Text raises this handler again with the shortened string.
            lblBackupPathValue.Text = CString & "..."
        End If
        ' The Graphics from CreateGraphics is released here on both branches.
        StringMeasure.Dispose()
    End Sub

    ''' <summary>
    ''' Lets the user choose a new backup folder, stores it in MainOptions.BackUpPath and lists the
    ''' backups found there.
    ''' </summary>
    Private Sub btnBackupPath_Click(sender As Object, e As EventArgs) Handles btnBackupPath.Click
        ' If assigning the stored path throws, the dialog starts in the user's documents folder
        ' instead.
        Try
            fbdImport.SelectedPath = MainOptions.BackUpPath
        Catch ex As Exception
            fbdImport.SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
        End Try

        If (fbdImport.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            If (Not IsNothing(fbdImport.SelectedPath)) Then
                ' An empty selection keeps the previous backup path, but the grid and count are
                ' still refreshed below.
                If (Not fbdImport.SelectedPath = "") Then
                    MainOptions.BackUpPath = fbdImport.SelectedPath
                    lblBackupPathValue.Text = MainOptions.BackUpPath
                    ' The tooltip carries the full path, since the label text may be cut short by
                    ' lblBackupPathValue_TextChanged.
                    ttpButtons(5).SetToolTip(lblBackupPathValue, MainOptions.BackUpPath)
                End If
            End If
            ' Show_BackupImport must run before Show_BackupCount, which counts the rows that the
            ' refresh leaves in the grid.
            Call Show_BackupImport()
            Call Show_BackupCount()
        End If
    End Sub

    ''' <summary>
    ''' Applies the carry-over layout whenever it fires: the version combo is the only option
    ''' control left enabled.
    ''' </summary>
    Private Sub rdbCarryOver_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCarryOver.CheckedChanged
        lblBackupPath.Enabled = False
        lblBackupPathValue.Enabled = False
        btnBackupPath.Enabled = False

        ' Clears any grid selection when carry-over becomes checked, so no backup row stays
        ' selected in this mode; the delete menu acts on selected rows.
        If (rdbCarryOver.Checked And dgvBackup.RowCount > 0) Then
            Dim i As Integer
            For i = 0 To dgvBackup.RowCount - 1
                dgvBackup.Rows(i).Selected = False
            Next

        End If

        cmbCarryOverVersion.Enabled = True
        lblImportPath.Enabled = False
        lblImportPathValue.Enabled = False
        btnImportPath.Enabled = False
        lblImportTable.Enabled = False
        cmbImportTable.Enabled = False
    End Sub

    ''' <summary>
    ''' Applies the import layout: the file path button and table combo are enabled and the backup
    ''' and carry-over controls disabled. When the button becomes checked, any grid selection is
    ''' cleared, as in rdbCarryOver_CheckedChanged.
    ''' </summary>
    Private Sub rdbImport_CheckedChanged(sender As Object, e As EventArgs) Handles rdbImport.CheckedChanged
        lblBackupPath.Enabled = False
        lblBackupPathValue.Enabled = False
        btnBackupPath.Enabled = False

        If (rdbImport.Checked And dgvBackup.RowCount > 0) Then
            Dim i As Integer
            For i = 0 To dgvBackup.RowCount - 1
                dgvBackup.Rows(i).Selected = False
            Next
        End If

        cmbCarryOverVersion.Enabled = False
        lblImportPath.Enabled = True
        lblImportPathValue.Enabled = True
        btnImportPath.Enabled = True
        lblImportTable.Enabled = True
        cmbImportTable.Enabled = True
    End Sub

    ''' <summary>
    ''' Clicking a listed backup switches to restore mode; checking rdbRestore raises
    ''' rdbRestore_CheckedChanged, which enables the backup path controls. An empty grid leaves the
    ''' mode unchanged.
    ''' </summary>
    Private Sub dgvBackup_Click(sender As Object, e As EventArgs) Handles dgvBackup.Click
        If (dgvBackup.RowCount > 0) Then
            rdbRestore.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected backups after a Yes/No confirmation whose default button is No. Result
    ''' starts as No, so with no row selected nothing is asked and nothing is deleted. Only the
    ''' German text distinguishes one selected row from several.
    ''' </summary>
    Private Sub cmnBackUpDel_Click(sender As Object, e As EventArgs) Handles cmnBackUpDel.Click
        Dim i As Integer = 0
        Dim Result As MsgBoxResult = MsgBoxResult.No
        Dim Success As Boolean = False

        If dgvBackup.RowCount > 0 Then
            If (dgvBackup.SelectedRows.Count > 0) Then
                ' Any language other than German and English falls back to the English question.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        If (dgvBackup.SelectedRows.Count = 1) Then
                            Result = MessageBox.Show("Mӧchten Sie das selektierte Backup wirklich lӧschen? Die Daten sind dann unwiederbringlich verloren.", MsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
                        Else
                            Result = MessageBox.Show("Mӧchten Sie die selektierten Backups wirklich lӧschen? Die Daten sind dann unwiederbringlich verloren.", MsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
                        End If

                    Case "English"
                        Result = MessageBox.Show("Do you really want to delete the selected backup(s)? If you click 'Yes', the data will be lost permanently.", MsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)

                    Case Else
                        Result = MessageBox.Show("Do you really want to delete the selected backup(s)? If you click 'Yes', the data will be lost permanently.", MsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
                End Select
            End If

            ' MessageBox.Show returns a DialogResult; comparing it with MsgBoxResult.Yes works
            ' because both enumerations give Yes the value 6.
            If Result = MsgBoxResult.Yes Then
                ' Rows are scanned by index, and each selected row's column 1, the file path
                ' stored by Show_BackupImport, goes to Delete_Backup. The grid is reloaded from
                ' disk only after the loop.
                For i = 0 To dgvBackup.RowCount - 1
                    If dgvBackup.Rows(i).Selected Then
                        Delete_Backup(dgvBackup.Item(1, i).Value, Success)
                    End If
                Next
                ' Reloading re-reads both backup folders, so deleted files drop out of the list
                ' and the count label follows.
                Call Show_BackupImport()
                Call Show_BackupCount()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same shortening as lblBackupPathValue_TextChanged, but the prefix is cut from
    ''' ImportFileName; btnImportPath_Click therefore sets that field before assigning the label
    ''' text.
    ''' </summary>
    Private Sub lblImportPathValue_TextChanged(sender As Object, e As EventArgs) Handles lblImportPathValue.TextChanged
        Dim i As Integer
        Dim StringMeasure As Graphics = lblImportPathValue.CreateGraphics
        Dim CString As String = ""

        If (StringMeasure.MeasureString(lblImportPathValue.Text, lblImportPathValue.Font).Width > lblImportPathValue.Width) Then
            For i = 0 To ImportFileName.Length - 1
                CString = ImportFileName.Substring(0, i + 1)
                If (StringMeasure.MeasureString(CString & "www", lblImportPathValue.Font).Width >= lblImportPathValue.Width) Then
                    Exit For
                End If
            Next

            lblImportPathValue.Text = CString & "..."
        End If
        StringMeasure.Dispose()
    End Sub

    ''' <summary>
    ''' Clicking either path label, including the backup path label, opens the import file dialog of
    ''' btnImportPath_Click.
    ''' </summary>
    Private Sub lblImportPathValue_Click(sender As Object, e As EventArgs) Handles lblImportPathValue.Click, lblBackupPathValue.Click
        Call btnImportPath_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Double-clicking either label also runs btnImportPath_Click.
    ''' </summary>
    Private Sub lblImportPathValue_DoubleClick(sender As Object, e As EventArgs) Handles lblImportPathValue.DoubleClick, lblBackupPathValue.DoubleClick
        Call btnImportPath_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Picks the file for import mode. The dialog opens in MainOptions.CurrentPath, falling back to
    ''' the documents folder if that assignment throws.
    ''' </summary>
    Private Sub btnImportPath_Click(sender As Object, e As EventArgs) Handles btnImportPath.Click
        Try
            ofdImport.InitialDirectory = MainOptions.CurrentPath
        Catch ex As Exception
            ofdImport.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
        End Try

        Select Case MainOptions.Language
            Case "Deutsch"
                ' Each filter pairs a label with patterns: the first entry lists *.csv and *.txt
                ' together, the second *.hbb.
                ofdImport.Filter = "CSV/Text Dateien|*.csv; *.txt|HB Backup Dateien|*.hbb"
            Case "English"
                ofdImport.Filter = "CSV/Text Files|*.csv; *.txt|HB Backup Files|*.hbb"
            Case Else
                ofdImport.Filter = "CSV/Text Files|*.csv; *.txt|HB Backup Files|*.hbb"
        End Select

        ' Clearing FileName keeps an earlier choice from being preselected in the dialog.
        ofdImport.FileName = ""

        If (ofdImport.ShowDialog = Windows.Forms.DialogResult.OK) Then
            ' The folder of the chosen file becomes the starting folder for the next dialog, as
            ' long as GetDirectoryNameFromPath returns something.
            If (Not IsNothing(GetDirectoryNameFromPath(ofdImport.FileName))) Then
                MainOptions.CurrentPath = GetDirectoryNameFromPath(ofdImport.FileName)
            End If
            ' ImportFileName must be set before the label text, because the TextChanged handler
            ' raised by the next line cuts its display prefix from ImportFileName.
            ImportFileName = ofdImport.FileName
            lblImportPathValue.Text = ofdImport.FileName
            ' Tooltip 2 replaces its placeholder "..." with the full path.
            ttpButtons(2).SetToolTip(lblImportPathValue, ImportFileName)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the selected mode. Both child forms are created up front and disposed at the end on
    ''' every path. This form closes only when frmImportConfirm or frmImportFile returns with Cancel
    ''' false, or when Import_OldData sets success.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim ConfirmForm As New frmImportConfirm()
        Dim FileForm As New frmImportFile()
        Dim success As Boolean = False

        ' Restore mode needs a listed and selected backup; the two Else branches give separate
        ' messages for an empty grid and for no selection.
        If (rdbRestore.Checked) Then
            If (dgvBackup.RowCount > 0) Then
                If (dgvBackup.SelectedRows.Count > 0) Then
                    ConfirmForm.TableName = "Backup"
                    ' Only the first entry of SelectedRows is restored, even when several rows are
                    ' selected; column 1 holds the file path.
                    ConfirmForm.FileName = dgvBackup.SelectedRows(0).Cells(1).Value
                    ConfirmForm.ShowDialog()

                    If Not ConfirmForm.Cancel Then
                        Me.Close()
                    End If
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            MsgBox("Bitte wӓhlen Sie eine Backup Datei aus!", , MsgTitle)
                        Case "English"
                            MsgBox("Please select a backup file from the list!", , MsgTitle)
                        Case Else
                            MsgBox("Please select a backup file from the list!", , MsgTitle)
                    End Select
                End If

            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Es wurden keine Backup Dateien gefunden. Sollten Sie vorher Backup Dateien erstellt haben und diese werden nicht angezeigt, ist es möglich, dass Sie in der Zwischenzeit den Pfad geӓndert haben. In diesem Fall, wӓhlen Sie einen anderen Backup Pfad...", , MsgTitle)
                    Case "English"
                        MsgBox("No backup files found. If you created backup files previously and they are not shown in the list, you might have changed the path in the mean time. In this case, please select a different backup path...", , MsgTitle)
                    Case Else
                        MsgBox("No backup files found. If you created backup files previously and they are not shown in the list, you might have changed the path in the mean time. In this case, please select a different backup path...", , MsgTitle)
                End Select

            End If

        ElseIf (rdbCarryOver.Checked) Then
            ' Carry-over mode asks for the folder of the older installation, starting in the
            ' documents folder; if that assignment throws, the dialog keeps its own start folder.
            Try
                fbdImport.SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            Catch ex As Exception
            End Try

            If (fbdImport.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                ' Automatic is passed as False; success comes back ByRef and stays False when
                ' Import_OldData does not set it.
                Call Import_OldData(fbdImport.SelectedPath, False, success)
                If (success) Then
                    Me.Close()
                End If
            End If

        Else
            ' Import mode tests the label text for a choice, while the steps below use
            ' ImportFileName; both are set together in btnImportPath_Click.
            If (lblImportPathValue.Text <> "") Then
                ' The decision is made on the full chosen path. A .hbb file is restored as a whole
                ' backup instead of being imported into one table.
                If (ImportFileName.Contains(".hbb")) Then 'Restore from Hbb file
                    ConfirmForm.TableName = "Backup"
                    ConfirmForm.FileName = ImportFileName
                    ConfirmForm.ShowDialog()
                    If Not ConfirmForm.Cancel Then
                        Me.Close()
                    End If
                Else
                    ' The combo index maps to a table name in the order SetLanguageImport adds the
                    ' items, which is the same in every language, so a reorder there must be
                    ' matched here. Any other index leaves TableName unset.
                    Select Case cmbImportTable.SelectedIndex
                        Case 0
                            FileForm.TableName = "Income"
                        Case 1
                            FileForm.TableName = "ExpFix"
                        Case 2
                            FileForm.TableName = "ExpVar"
                        Case 3
                            FileForm.TableName = "RewardPoints"
                        Case Else
                    End Select

                    FileForm.FileName = ImportFileName

                    ' frmImportFile receives the table name and path before ShowDialog; its Cancel
                    ' property decides whether this form closes.
                    FileForm.ShowDialog()
                    If Not FileForm.Cancel Then
                        Me.Close()
                    End If
                End If

            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Bitte wӓhlen Sie eine Datei für den Import aus.", , MsgTitle)
                    Case "English"
                        MsgBox("Please select a file to import.", , MsgTitle)
                    Case Else
                        MsgBox("Please select a file to import.", , MsgTitle)
                End Select

            End If
        End If
        ' The child forms are disposed here whichever mode ran, including when they were never
        ' shown.
        ConfirmForm.Dispose()
        FileForm.Dispose()
    End Sub

    ''' <summary>
    ''' Creates the tooltips and applies the texts for MainOptions.Language, with English for any
    ''' value other than "Deutsch" and "English". It also fills both combo boxes and preselects
    ''' their first items. Each call creates six new ToolTip objects.
    ''' </summary>
    Private Sub SetLanguageImport()
        Dim i As Integer

        ' ReDim with upper bound 5 gives six slots, 0 to 5, matching the six SetToolTip calls in
        ' each branch.
        ReDim ttpButtons(5)
        For i = 0 To UBound(ttpButtons)
            ttpButtons(i) = New ToolTip
        Next

        Select Case MainOptions.Language
            Case "Deutsch"
                ttpButtons(0).SetToolTip(btnImportPath, "Klicken um Datei zu wählen...(*.csv, *.txt)")
                ttpButtons(1).SetToolTip(cmbCarryOverVersion, "Wählen Sie eine Version...")
                ttpButtons(2).SetToolTip(lblImportPathValue, "...")
                ttpButtons(3).SetToolTip(cmbImportTable, "Wählen Sie die Tabelle in welche die Datei importiert werden soll...")
                ttpButtons(4).SetToolTip(btnBackupPath, "Klicken um den Backup Pfad zu ändern...")
                ' Tooltip 5 shows the full backup path, since the label may be shortened.
                ttpButtons(5).SetToolTip(lblBackupPathValue, MainOptions.BackUpPath)

                cmnBackUpDel.Text = "Löschen..."

                Me.Text = "Importieren / Wiederherstellen"

                rdbRestore.Text = "Daten von einem früheren Zeitpunkt wiederherstellen..."
                lblBackupPath.Text = "Pfad"

                ' Updates the backup count label in German; it counts the rows Show_BackupImport
                ' put into the grid during Load.
                Call Show_BackupCount()

                rdbCarryOver.Text = "Daten aus früheren Versionen übernehmen..."

                rdbImport.Text = "Aus Datei importieren..."

                lblImportPath.Text = "Pfad"
                lblImportTable.Text = "Tabelle"

                btnCancel.Text = "Abbrechen"
                btnImport.Text = "Importieren..."

                cmbCarryOverVersion.Items.Clear()
                ' The version items are the same in every language because Import_OldData compares
                ' cmbCarryOverVersion.Text with "Version 6.0"; any other text selects the 7.0
                ' import.
                cmbCarryOverVersion.Items.Add("Version 7.0")
                cmbCarryOverVersion.Items.Add("Version 6.0")
                ' Index 0 preselects Version 7.0.
                cmbCarryOverVersion.SelectedIndex = 0

                cmbImportTable.Items.Clear()
                ' Item order must match the index mapping in btnImport_Click: 0 Income, 1 ExpFix,
                ' 2 ExpVar, 3 RewardPoints.
                cmbImportTable.Items.Add("Einkommen")
                cmbImportTable.Items.Add("Fixe Ausgaben")
                cmbImportTable.Items.Add("Variable Ausgaben")
                cmbImportTable.Items.Add("Punktekonten")
                cmbImportTable.SelectedIndex = 0

            Case "English"
                ttpButtons(0).SetToolTip(btnImportPath, "Click to select file...(*.csv, *.txt)")
                ttpButtons(1).SetToolTip(cmbCarryOverVersion, "Select a version...")
                ttpButtons(2).SetToolTip(lblImportPathValue, "...")
                ttpButtons(3).SetToolTip(cmbImportTable, "Select a table into which the file should be added...")
                ttpButtons(4).SetToolTip(btnBackupPath, "Click to change the backup path...")
                ttpButtons(5).SetToolTip(lblBackupPathValue, MainOptions.BackUpPath)

                cmnBackUpDel.Text = "Delete..."

                Me.Text = "Import / Restore"

                rdbRestore.Text = "Restore data from an earlier point in time..."
                lblBackupPath.Text = "Path"
                Call Show_BackupCount()

                rdbCarryOver.Text = "Carry over data from previous versions..."

                lblBackup.Left = dgvBackup.Right - lblBackup.Width

                rdbImport.Text = "Import file..."

                lblImportPath.Text = "Path"
                lblImportTable.Text = "Table"

                btnCancel.Text = "Cancel"
                btnImport.Text = "Import..."

                cmbCarryOverVersion.Items.Clear()
                cmbCarryOverVersion.Items.Add("Version 7.0")
                cmbCarryOverVersion.Items.Add("Version 6.0")
                cmbCarryOverVersion.SelectedIndex = 0

                cmbImportTable.Items.Clear()
                cmbImportTable.Items.Add("Income")
                cmbImportTable.Items.Add("Fixed Expenses")
                cmbImportTable.Items.Add("Variable Expenses")
                cmbImportTable.Items.Add("Reward Point Accounts")
                cmbImportTable.SelectedIndex = 0

            Case Else 'Use English as default language
                ttpButtons(0).SetToolTip(btnImportPath, "Click to select file...(*.csv, *.txt)")
                ttpButtons(1).SetToolTip(cmbCarryOverVersion, "Select a version...")
                ttpButtons(2).SetToolTip(lblImportPathValue, "...")
                ttpButtons(3).SetToolTip(cmbImportTable, "Select a table into which the file should be added...")
                ttpButtons(4).SetToolTip(btnBackupPath, "Click to change the backup path...")
                ttpButtons(5).SetToolTip(lblBackupPathValue, MainOptions.BackUpPath)

                cmnBackUpDel.Text = "Delete..."

                Me.Text = "Import / Restore"

                rdbRestore.Text = "Restore data from an earlier point in time..."
                lblBackupPath.Text = "Path"
                Call Show_BackupCount()

                rdbCarryOver.Text = "Carry over data from previous versions..."

                rdbImport.Text = "Import file..."

                lblImportPath.Text = "Path"
                lblImportTable.Text = "Table"

                btnCancel.Text = "Cancel"
                btnImport.Text = "Import..."

                cmbCarryOverVersion.Items.Clear()
                cmbCarryOverVersion.Items.Add("Version 7.0")
                cmbCarryOverVersion.Items.Add("Version 6.0")
                cmbCarryOverVersion.SelectedIndex = 0

                cmbImportTable.Items.Clear()
                cmbImportTable.Items.Add("Income")
                cmbImportTable.Items.Add("Fixed Expenses")
                cmbImportTable.Items.Add("Variable Expenses")
                cmbImportTable.Items.Add("Reward Point Accounts")
                cmbImportTable.SelectedIndex = 0

        End Select
    End Sub

    ''' <summary>
    ''' Carries over the Income, ExpFix and ExpVar tables from an older program folder. It first
    ''' resolves Path to that folder (pful), then reads the CSV files in its HBDaten subfolder in
    ''' the 6.0 or 7.0 layout chosen in cmbCarryOverVersion. After confirmation it appends them
    ''' through the TransferTable helpers. Copies named *_AlreadyImp.csv mark an earlier import.
    ''' Success becomes True once the repeat-import question is passed, even if the final
    ''' confirmation is declined. It becomes False only when no folder is found and otherwise keeps
    ''' the caller's value.
    ''' </summary>
    Public Sub Import_OldData(ByVal Path As String, ByVal Automatic As Boolean, ByRef Success As Boolean)
        Dim pful As String = ""
        Dim DataImport_Income As DataTable = Nothing
        Dim DataImport_ExpFix As DataTable = Nothing
        Dim DataImport_ExpVar As DataTable = Nothing
        Dim Result As MsgBoxResult = Nothing
        Dim Result2 As MsgBoxResult = Nothing
        Dim Result3 As MsgBoxResult = Nothing
        Dim NoIncome As Integer
        Dim NoExpFix As Integer
        Dim NoExpVar As Integer

        ' pful stays empty unless Path exists; the steps below try, in order, the folder itself,
        ' its parent, a backup-folder name and a named subfolder.
        If My.Computer.FileSystem.DirectoryExists(Path) Then

            ' First case: Path itself ends in one of the two folder names. The length guards keep
            ' Substring from getting a negative start, which would throw. Example:
            ' "D:\Haushaltsbuch" has 16 characters, at least 13 but under 23, so only the shorter
            ' name is tested; paths under 13 characters skip this case.
            If Path.Length >= Len("Haushaltsbuch") And Path.Length >= Len("HouseholdAccountingBook") Then
                If Path.Substring(Path.Length - Len("Haushaltsbuch")) = "Haushaltsbuch" Or Path.Substring(Path.Length - Len("HouseholdAccountingBook")) = "HouseholdAccountingBook" Then
                    pful = Path
                End If
            ElseIf Path.Length >= Len("Haushaltsbuch") And Path.Length < Len("HouseholdAccountingBook") Then
                If Path.Substring(Path.Length - Len("Haushaltsbuch")) = "Haushaltsbuch" Then
                    pful = Path
                End If
            End If

            If pful = "" Then
                ' Second case, only if the first found nothing: Path ends in Backup, HBDaten or
                ' ShoppingList, and the folder is taken from GetDirectoryNameFromPath(Path). The
                ' guards order the checks by name length, 6, 7 and 12 characters, so only names
                ' that fit are compared.
                If Path.Length >= Len("Backup") And Path.Length >= Len("HBDaten") And Path.Length >= Len("ShoppingList") Then
                    If Path.Substring(Path.Length - Len("Backup")) = "Backup" Or Path.Substring(Path.Length - Len("HBDaten")) = "HBDaten" Or Path.Substring(Path.Length - Len("ShoppingList")) = "ShoppingList" Then
                        pful = GetDirectoryNameFromPath(Path)
                    End If
                ElseIf Path.Length >= Len("Backup") And Path.Length >= Len("HBDaten") And Path.Length < Len("ShoppingList") Then
                    If Path.Substring(Path.Length - Len("Backup")) = "Backup" Or Path.Substring(Path.Length - Len("HBDaten")) = "HBDaten" Then
                        pful = GetDirectoryNameFromPath(Path)
                    End If
                ElseIf Path.Length >= Len("Backup") And Path.Length < Len("HBDaten") And Path.Length < Len("ShoppingList") Then
                    If Path.Substring(Path.Length - Len("Backup")) = "Backup" Then
                        pful = GetDirectoryNameFromPath(Path)
                    End If
                End If
            End If

            ' Third case runs even when pful is already set, and then overrides it: if the last 20
            ' characters of Path, the length of the pattern string, contain "Backup_HB", Path
            ' itself is used. Paths shorter than 20 characters are skipped.
            If Path.Length >= Len("Backup_HBxx_yyyymmdd") Then
                If Path.Substring(Path.Length - Len("Backup_HBxx_yyyymmdd")).Contains("Backup_HB") Then
                    pful = Path
                End If
            End If

            ' Last case: Path is the parent of a Haushaltsbuch folder, tried before
            ' HouseholdAccountingBook.
            If pful = "" Then
                If My.Computer.FileSystem.DirectoryExists(Path & "\" & "Haushaltsbuch") Then
                    pful = Path & "\" & "Haushaltsbuch"
                ElseIf My.Computer.FileSystem.DirectoryExists(Path & "\" & "HouseholdAccountingBook") Then
                    pful = Path & "\" & "HouseholdAccountingBook"
                End If
            End If

        End If

        ' pful must still exist here; the data files are then looked up in its HBDaten subfolder.
        ' If that subfolder does not exist, every FileExists below is false, no table is read and
        ' all three counts are 0.
        If pful <> "" And My.Computer.FileSystem.DirectoryExists(pful) Then
            pful = pful & "\" & "HBDaten"

            ' Only the exact text "Version 6.0" selects the 6.0 layout; anything else goes to the
            ' 7.0 branch.
            If cmbCarryOverVersion.Text = "Version 6.0" Then
                ' Result3 defaults to Yes, so the 6.0 import goes ahead without a question unless
                ' 7.0 files are present in the same folder.
                Result3 = MsgBoxResult.Yes

                If My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome_70.csv") Or My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix_70.csv") Or
                    My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar_70.csv") Then 'check, if import file is "6.0" Format
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Result3 = MsgBox("Sie haben Version 6.0 gewählt...unter dem angegebenen Pfad wurden allerdings Dateien von der neueren Version 7.0 gefunden. Möchten Sie wirklich die alten Daten von Version 6.0 importieren?", MsgBoxStyle.YesNo, MsgTitle)
                        Case "English"
                            Result3 = MsgBox("You selected version 6.0 from the drop down menu...however, files from version 7.0 where detected. Do you really want to import files from the older version 6.0?", MsgBoxStyle.YesNo, MsgTitle)
                        Case Else
                            Result3 = MsgBox("You selected version 6.0 from the drop down menu...however, files from version 7.0 where detected. Do you really want to import files from the older version 6.0?", MsgBoxStyle.YesNo, MsgTitle)
                    End Select
                End If

                If Result3 = MsgBoxResult.Yes Then

                    ' The 6.0 files have five columns: Category, Sub category, Date, Amount and
                    ' Currency. Date and Amount are typed before Read_CSV_DEF fills the table from
                    ' the semicolon-separated file. A missing file leaves its table Nothing.
                    If My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome.csv") Then 'import Income table
                        DataImport_Income = New DataTable
                        DataImport_Income.Columns.Add("Category")
                        DataImport_Income.Columns.Add("Sub category")
                        DataImport_Income.Columns.Add("Date")
                        DataImport_Income.Columns.Add("Amount")
                        DataImport_Income.Columns.Add("Currency")
                        DataImport_Income.Columns(2).DataType = GetType(DateTime)
                        DataImport_Income.Columns(3).DataType = GetType(Double)

                        Read_CSV_DEF(DataImport_Income, pful & "\" & "DataIncome.csv", True, ";")
                    End If

                    If My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix.csv") Then ' import ExpFix table
                        DataImport_ExpFix = New DataTable
                        DataImport_ExpFix.Columns.Add("Category")
                        DataImport_ExpFix.Columns.Add("Sub category")
                        DataImport_ExpFix.Columns.Add("Date")
                        DataImport_ExpFix.Columns.Add("Amount")
                        DataImport_ExpFix.Columns.Add("Currency")
                        DataImport_ExpFix.Columns(2).DataType = GetType(DateTime)
                        DataImport_ExpFix.Columns(3).DataType = GetType(Double)

                        Read_CSV_DEF(DataImport_ExpFix, pful & "\" & "DataExpFix.csv", True, ";")
                    End If

                    If My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar.csv") Then 'import ExpVar table
                        DataImport_ExpVar = New DataTable
                        DataImport_ExpVar.Columns.Add("Category")
                        DataImport_ExpVar.Columns.Add("Sub category")
                        DataImport_ExpVar.Columns.Add("Date")
                        DataImport_ExpVar.Columns.Add("Amount")
                        DataImport_ExpVar.Columns.Add("Currency")
                        DataImport_ExpVar.Columns(2).DataType = GetType(DateTime)
                        DataImport_ExpVar.Columns(3).DataType = GetType(Double)

                        Read_CSV_DEF(DataImport_ExpVar, pful & "\" & "DataExpVar.csv", True, ";")
                    End If

                    ' Result starts as Yes; any one of the three marker files triggers the
                    ' repeat-import question, and a No there ends the import without setting
                    ' Success.
                    Result = MsgBoxResult.Yes

                    If My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome_AlreadyImp.csv") Or My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix_AlreadyImp.csv") Or
                           My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar_AlreadyImp.csv") Then 'check if new import file names were created (already imported)
                        Result = MsgBoxResult.No
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                Result = MsgBox("Die bestehenden Daten aus Version 6.0 wurden zu einem früheren Zeitpunkt bereits importiert. Mӧchten Sie die Daten wirklich nochmals hinzufügen?", MsgBoxStyle.YesNo, MsgTitle)
                            Case "English"
                                Result = MsgBox("Existing data from version 6.0 were already imported at an earlier point in time. Do you really want to add the data again?", MsgBoxStyle.YesNo, MsgTitle)
                            Case Else
                                Result = MsgBox("Existing data from version 6.0 were already imported at an earlier point in time. Do you really want to add the data again?", MsgBoxStyle.YesNo, MsgTitle)
                        End Select
                    End If

                    ' A table that was never read counts as 0. Example: 12 income rows, no ExpFix
                    ' file and 30 ExpVar rows give the counts 12, 0 and 30 in the message.
                    If Result = MsgBoxResult.Yes Then
                        If Not IsNothing(DataImport_Income) Then
                            NoIncome = DataImport_Income.Rows.Count
                        Else
                            NoIncome = 0
                        End If

                        If Not IsNothing(DataImport_ExpFix) Then
                            NoExpFix = DataImport_ExpFix.Rows.Count
                        Else
                            NoExpFix = 0
                        End If

                        If Not IsNothing(DataImport_ExpVar) Then
                            NoExpVar = DataImport_ExpVar.Rows.Count
                        Else
                            NoExpVar = 0
                        End If

                        Select Case MainOptions.Language
                            Case "Deutsch"
                                Result2 = MsgBox("Es wurden folgende Daten gefunden: Einnahmen: " & NoIncome & " Eintrӓge, Fixe Ausgaben: " & NoExpFix & " Eintrӓge und Variable Ausgaben: " & NoExpVar & " Eintrӓge. Diese Daten werden an die bestehenden Eintrӓge angefügt.", MsgBoxStyle.YesNo, MsgTitle)
                            Case "English"
                                Result2 = MsgBox("The following items were found: Income: " & NoIncome & " items, Fixed Expenses: " & NoExpFix & " items and Variable Expenses: " & NoExpVar & " items. These items will be added to your current data.", MsgBoxStyle.YesNo, MsgTitle)
                            Case Else
                                Result2 = MsgBox("The following items were found: Income: " & NoIncome & " items, Fixed Expenses: " & NoExpFix & " items and Variable Expenses: " & NoExpVar & " items. These items will be added to your current data.", MsgBoxStyle.YesNo, MsgTitle)
                        End Select

                        If Result2 = MsgBoxResult.Yes Then
                            ' All three tables go to TransferTable_60_Int_90_Add, including any
                            ' still Nothing because their file was missing.
                            Call TransferTable_60_Int_90_Add(DataImport_Income, TableIncome)
                            Call TransferTable_60_Int_90_Add(DataImport_ExpFix, TableExpFix)
                            Call TransferTable_60_Int_90_Add(DataImport_ExpVar, TableExpVar)
                            ' After the transfer, each source file is copied to its _AlreadyImp
                            ' name unless that marker already exists, since CopyFile without
                            ' overwrite throws on an existing target.
                            If My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome.csv") And Not My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome_AlreadyImp.csv") Then
                                My.Computer.FileSystem.CopyFile(pful & "\" & "DataIncome.csv", pful & "\" & "DataIncome_AlreadyImp.csv")
                            End If
                            If My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix.csv") And Not My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix_AlreadyImp.csv") Then
                                My.Computer.FileSystem.CopyFile(pful & "\" & "DataExpFix.csv", pful & "\" & "DataExpFix_AlreadyImp.csv")
                            End If
                            If My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar.csv") And Not My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar_AlreadyImp.csv") Then
                                My.Computer.FileSystem.CopyFile(pful & "\" & "DataExpVar.csv", pful & "\" & "DataExpVar_AlreadyImp.csv")
                            End If
                        End If

                        ' Reached after the count message whatever the answer, so btnImport_Click
                        ' closes the form in both cases.
                        Success = True

                    End If
                End If

            Else
                ' The 7.0 files add a leading ID column, so Date and Amount move to indices 3 and
                ' 4; this branch asks no version-mismatch question.
                If My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome_70.csv") Then ' import Income 70 table
                    DataImport_Income = New DataTable
                    DataImport_Income.Columns.Add("ID")
                    DataImport_Income.Columns.Add("Category")
                    DataImport_Income.Columns.Add("Sub category")
                    DataImport_Income.Columns.Add("Date")
                    DataImport_Income.Columns.Add("Amount")
                    DataImport_Income.Columns.Add("Currency")
                    DataImport_Income.Columns(3).DataType = GetType(DateTime)
                    DataImport_Income.Columns(4).DataType = GetType(Double)

                    Read_CSV_DEF(DataImport_Income, pful & "\" & "DataIncome_70.csv", True, ";")
                End If

                If My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix_70.csv") Then ' import ExpFix 70 table
                    DataImport_ExpFix = New DataTable
                    DataImport_ExpFix.Columns.Add("ID")
                    DataImport_ExpFix.Columns.Add("Category")
                    DataImport_ExpFix.Columns.Add("Sub category")
                    DataImport_ExpFix.Columns.Add("Date")
                    DataImport_ExpFix.Columns.Add("Amount")
                    DataImport_ExpFix.Columns.Add("Currency")
                    DataImport_ExpFix.Columns(3).DataType = GetType(DateTime)
                    DataImport_ExpFix.Columns(4).DataType = GetType(Double)

                    Read_CSV_DEF(DataImport_ExpFix, pful & "\" & "DataExpFix_70.csv", True, ";")
                End If

                If My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar_70.csv") Then ' import ExpVar 70 table
                    DataImport_ExpVar = New DataTable
                    DataImport_ExpVar.Columns.Add("ID")
                    DataImport_ExpVar.Columns.Add("Category")
                    DataImport_ExpVar.Columns.Add("Sub category")
                    DataImport_ExpVar.Columns.Add("Date")
                    DataImport_ExpVar.Columns.Add("Amount")
                    DataImport_ExpVar.Columns.Add("Currency")
                    DataImport_ExpVar.Columns(3).DataType = GetType(DateTime)
                    DataImport_ExpVar.Columns(4).DataType = GetType(Double)

                    Read_CSV_DEF(DataImport_ExpVar, pful & "\" & "DataExpVar_70.csv", True, ";")
                End If

                ' Same repeat-import check as for 6.0, but against the _70_AlreadyImp markers, so
                ' an earlier 6.0 import does not trigger it.
                Result = MsgBoxResult.Yes

                If My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome_70_AlreadyImp.csv") Or My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix_70_AlreadyImp.csv") Or
                           My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar_70_AlreadyImp.csv") Then 'check if new import file names were created (already imported)
                    Result = MsgBoxResult.No
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Result = MsgBox("Die bestehenden Daten aus Version 7.0 wurden zu einem früheren Zeitpunkt bereits importiert. Mӧchten Sie die Daten wirklich nochmals hinzufügen?", MsgBoxStyle.YesNo, MsgTitle)
                        Case "English"
                            Result = MsgBox("Existing data from version 7.0 were already imported at an earlier point in time. Do you really want to add the data again?", MsgBoxStyle.YesNo, MsgTitle)
                        Case Else
                            Result = MsgBox("Existing data from version 7.0 were already imported at an earlier point in time. Do you really want to add the data again?", MsgBoxStyle.YesNo, MsgTitle)
                    End Select
                End If

                If Result = MsgBoxResult.Yes Then
                    If Not IsNothing(DataImport_Income) Then
                        NoIncome = DataImport_Income.Rows.Count
                    Else
                        NoIncome = 0
                    End If

                    If Not IsNothing(DataImport_ExpFix) Then
                        NoExpFix = DataImport_ExpFix.Rows.Count
                    Else
                        NoExpFix = 0
                    End If

                    If Not IsNothing(DataImport_ExpVar) Then
                        NoExpVar = DataImport_ExpVar.Rows.Count
                    Else
                        NoExpVar = 0
                    End If

                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Result2 = MsgBox("Es wurden folgende Daten gefunden: Einnahmen: " & NoIncome & " Eintrӓge, Fixe Ausgaben: " & NoExpFix & " Eintrӓge und Variable Ausgaben: " & NoExpVar & " Eintrӓge. Diese Daten werden an die bestehenden Eintrӓge angefügt.", MsgBoxStyle.YesNo, MsgTitle)
                        Case "English"
                            Result2 = MsgBox("The following items were found: Income: " & NoIncome & " items, Fixed Expenses: " & NoExpFix & " items and Variable Expenses: " & NoExpVar & " items. These items will be added to your current data.", MsgBoxStyle.YesNo, MsgTitle)
                        Case Else
                            Result2 = MsgBox("The following items were found: Income: " & NoIncome & " items, Fixed Expenses: " & NoExpFix & " items and Variable Expenses: " & NoExpVar & " items. These items will be added to your current data.", MsgBoxStyle.YesNo, MsgTitle)
                    End Select

                    If Result2 = MsgBoxResult.Yes Then
                        ' The 7.0 tables go to TransferTable_70_Int_90_Add, again including any
                        ' that are Nothing, and markers are written as in the 6.0 branch.
                        Call TransferTable_70_Int_90_Add(DataImport_Income, TableIncome)
                        Call TransferTable_70_Int_90_Add(DataImport_ExpFix, TableExpFix)
                        Call TransferTable_70_Int_90_Add(DataImport_ExpVar, TableExpVar)
                        If My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome_70.csv") And Not My.Computer.FileSystem.FileExists(pful & "\" & "DataIncome_70_AlreadyImp.csv") Then
                            My.Computer.FileSystem.CopyFile(pful & "\" & "DataIncome_70.csv", pful & "\" & "DataIncome_70_AlreadyImp.csv")
                        End If
                        If My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix_70.csv") And Not My.Computer.FileSystem.FileExists(pful & "\" & "DataExpFix_70_AlreadyImp.csv") Then
                            My.Computer.FileSystem.CopyFile(pful & "\" & "DataExpFix_70.csv", pful & "\" & "DataExpFix_70_AlreadyImp.csv")
                        End If
                        If My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar_70.csv") And Not My.Computer.FileSystem.FileExists(pful & "\" & "DataExpVar_70_AlreadyImp.csv") Then
                            My.Computer.FileSystem.CopyFile(pful & "\" & "DataExpVar_70.csv", pful & "\" & "DataExpVar_70_AlreadyImp.csv")
                        End If
                    End If

                    Success = True
                End If
            End If

        Else
            ' Reached when Path does not exist or no candidate folder was found; Success is set
            ' False here.
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Der Haushaltsbuch Ordner wurde nicht gefunden. Bitte wӓhlen Sie ein gültiges Verzeichnis!", , MsgTitle)
                Case "English"
                    MsgBox("The HouseholdAccountingBook folder could not be found. Please select a valid directory!", , MsgTitle)
                Case Else
                    MsgBox("The HouseholdAccountingBook folder could not be found. Please select a valid directory!", , MsgTitle)
            End Select

            Success = False

        End If
    End Sub

    ''' <summary>
    ''' Lists backup files in the grid. Every .hbb file in MainOptions.BackUpPath, and also in
    ''' HomePath &amp; "Backup" when that differs, is opened. Its first length-prefixed string is
    ''' read with BinaryReader.ReadString and converted with CDate. Each readable file adds a row
    ''' holding that date and the full path. A file that cannot be opened, read or parsed as a date
    ''' is skipped by the empty Catch. The grid is then rebound and sorted newest first.
    ''' </summary>
    Private Sub Show_BackupImport()
        Dim BckPath As String
        Dim DataTransferFileArray() As String = Nothing
        Dim DtTR As DateTime
        Dim j As Integer = 0
        Dim DataTransferTable As New DataTable
        Dim DataTransferRow As DataRow

        ' Column 0 is typed DateTime so the sort below orders by date rather than by text.
        DataTransferTable.Columns.Add("Date")
        DataTransferTable.Columns.Add("FileName")

        DataTransferTable.Columns(0).DataType = GetType(DateTime)

        BckPath = MainOptions.BackUpPath

        Find_FilesInDirectory(DataTransferFileArray, BckPath, "hbb")

        If Not IsNothing(DataTransferFileArray) Then
            If Not UBound(DataTransferFileArray) < 0 Then

                For j = 0 To UBound(DataTransferFileArray)
                    Try
                        Using DiBNr As New FileStream(DataTransferFileArray(j), FileMode.Open, FileAccess.Read)
                            Dim DiZNr As New BinaryReader(DiBNr)

                            ' CDate parses with the current culture's date format.
                            DtTR = CDate(DiZNr.ReadString)
                            DataTransferRow = DataTransferTable.NewRow

                            DataTransferRow(0) = DtTR
                            DataTransferRow(1) = DataTransferFileArray(j)

                            DataTransferTable.Rows.Add(DataTransferRow)
                            DiZNr.Close()
                        End Using
                    Catch ex As Exception
                    End Try
                Next
            End If
        End If

        ' The default folder under HomePath is also scanned when the option points elsewhere, so
        ' backups there stay listed. The test is a plain string comparison with HomePath &
        ' "Backup".
        If Not MainOptions.BackUpPath = HomePath & "Backup" Then
            ' The same array variable is reused for the second folder's results.
            Find_FilesInDirectory(DataTransferFileArray, HomePath & "Backup", "hbb")

            If Not IsNothing(DataTransferFileArray) Then
                If Not UBound(DataTransferFileArray) < 0 Then

                    For j = 0 To UBound(DataTransferFileArray)
                        Try
                            Using DiBNr As New FileStream(DataTransferFileArray(j), FileMode.Open, FileAccess.Read)
                                Dim DiZNr As New BinaryReader(DiBNr)

                                DtTR = CDate(DiZNr.ReadString)
                                DataTransferRow = DataTransferTable.NewRow

                                DataTransferRow(0) = DtTR
                                DataTransferRow(1) = DataTransferFileArray(j)

                                DataTransferTable.Rows.Add(DataTransferRow)
                                DiZNr.Close()
                            End Using
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End If

        End If

        ' Column 1 holds the full path that cmnBackUpDel_Click and btnImport_Click read from the
        ' grid. Sorting column 0 descending puts the newest backup first.
        dgvBackup.DataSource = DataTransferTable
        dgvBackup.Columns(0).Width = 150
        dgvBackup.Columns(1).Width = 155
        dgvBackup.Sort(dgvBackup.Columns(0), ListSortDirection.Descending)
    End Sub

    ''' <summary>
    ''' Shows the number of listed backups. lblBackup is AutoSize, so after the text changes it is
    ''' moved to keep its right edge on the grid's right edge.
    ''' </summary>
    Private Sub Show_BackupCount()
        Select Case MainOptions.Language
            Case "Deutsch"
                ' Only a count of exactly 1 takes the singular; 0 and larger counts use the
                ' plural, as in "0 backup files found".
                If dgvBackup.Rows.Count = 1 Then
                    lblBackup.Text = CStr(dgvBackup.Rows.Count) & " Backup Datei gefunden"
                Else
                    lblBackup.Text = CStr(dgvBackup.Rows.Count) & " Backup Dateien gefunden"
                End If
            ' Every language other than German uses the English text.
            Case Else
                If dgvBackup.Rows.Count = 1 Then
                    lblBackup.Text = CStr(dgvBackup.Rows.Count) & " backup file found"
                Else
                    lblBackup.Text = CStr(dgvBackup.Rows.Count) & " backup files found"
                End If
        End Select
        lblBackup.Left = dgvBackup.Right - lblBackup.Width
    End Sub

End Class
