' Lets the user either back up all data to a chosen .hbb file plus a folder of CSV and settings
' files, or export one table as CSV, text or HTML. The two radio buttons decide which group of
' controls is enabled. SetLanguageExport fills the combo lists and tooltips at load, and the order
' of those items is what the index checks in the other handlers rely on. StartDate and EndDate
' hold the shared date range: time-frame selection, typed time-frame text and the two date pickers
' all write to them, and btnNext_Click reads them to filter exported rows. ManualDateChange is
' lowered whenever code assigns the pickers, so their change handlers react only to user edits.
Imports System.IO
Imports System.Globalization

Public Class frmExport
    ''' <summary>
    ''' Holds six ToolTip objects created in SetLanguageExport. Element 4 shows the full backup path
    ''' on the path label and is updated again in btnBackupPath_Click, so SetLanguageExport must
    ''' have run before that click handler.
    ''' </summary>
    Dim ttpButtons() As ToolTip
    ''' <summary>
    ''' Guard flag that is False while code assigns dtpStart or dtpEnd and True otherwise. The
    ''' ValueChanged handlers act only when it is True, so loading the pickers from code neither
    ''' renames the time frame to "user defined..." nor clamps or overwrites StartDate and EndDate.
    ''' </summary>
    Dim ManualDateChange As Boolean
    ''' <summary>
    ''' Date range shared by all handlers. Load reads it to seed the pickers, time-frame changes and
    ''' manual picker edits rewrite it, and btnNext_Click filters rows by it.
    ''' </summary>
    Public Property StartDate As Date
    Public Property EndDate As Date
    ''' <summary>
    ''' Text put into cmbTimeFrame at load; it does not have to match one of the list items.
    ''' </summary>
    Public Property TimeFrame As String

    Private Sub frmExport_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Setzen der Sprache für Infotexte (ToolTips)
        SetLanguageExport()

        ' Backup is the default mode, so only the path controls start enabled.
        rdbBackup.Checked = True
        rdbExport.Checked = False
        'Sicherstellen das nur das nötige aktiviert ist
        lblBackupPath.Enabled = rdbBackup.Checked
        lblBackupPathValue.Enabled = rdbBackup.Checked
        btnBackupPath.Enabled = rdbBackup.Checked
        ' Assigning Text raises lblBackupPathValue_TextChanged, which shortens a path that is too
        ' wide for the label.
        lblBackupPathValue.Text = MainOptions.BackUpPath
        lblBackupPathValue.TextAlign = ContentAlignment.MiddleLeft

        cmbTable.Enabled = rdbExport.Checked
        cmbTimeFrame.Enabled = rdbExport.Checked
        dtpStart.Enabled = rdbExport.Checked
        dtpEnd.Enabled = rdbExport.Checked
        cmbFormat.Enabled = rdbExport.Checked
        lblTable.Enabled = rdbExport.Checked
        lblTimeFrame.Enabled = rdbExport.Checked
        lblStartDate.Enabled = rdbExport.Checked
        lblEndDate.Enabled = rdbExport.Checked
        lblFormat.Enabled = rdbExport.Checked

        cmbTimeFrame.Text = TimeFrame
        ' The pickers are loaded last with the guard lowered, so opening the form does not count
        ' as a manual date edit.
        ManualDateChange = False
        dtpStart.Value = StartDate
        dtpEnd.Value = EndDate
        ManualDateChange = True

    End Sub

    'Bei Wechsel des Exportmodus
    Private Sub rdbExport_CheckedChanged(sender As Object, e As EventArgs) Handles rdbExport.CheckedChanged
        'Sicherstellen das nur das nötige aktiviert ist
        lblBackupPath.Enabled = rdbBackup.Checked
        ' This body is identical to rdbBackup_CheckedChanged. Checking one radio button unchecks
        ' the other, and whichever event fires, the path group follows rdbBackup and the export
        ' group follows rdbExport.
        lblBackupPathValue.Enabled = rdbBackup.Checked
        btnBackupPath.Enabled = rdbBackup.Checked

        cmbTable.Enabled = rdbExport.Checked
        cmbTimeFrame.Enabled = rdbExport.Checked
        dtpStart.Enabled = rdbExport.Checked
        dtpEnd.Enabled = rdbExport.Checked
        cmbFormat.Enabled = rdbExport.Checked
        lblTable.Enabled = rdbExport.Checked
        lblTimeFrame.Enabled = rdbExport.Checked
        lblStartDate.Enabled = rdbExport.Checked
        lblEndDate.Enabled = rdbExport.Checked
        lblFormat.Enabled = rdbExport.Checked
    End Sub

    'Bei Wechsel des Exportmodus
    Private Sub rdbBackup_CheckedChanged(sender As Object, e As EventArgs) Handles rdbBackup.CheckedChanged
        'Sicherstellen das nur das nötige aktiviert ist
        lblBackupPath.Enabled = rdbBackup.Checked
        ' Same body as rdbExport_CheckedChanged, so a change to the enabled rules has to be made
        ' in both handlers.
        lblBackupPathValue.Enabled = rdbBackup.Checked
        btnBackupPath.Enabled = rdbBackup.Checked

        cmbTable.Enabled = rdbExport.Checked
        cmbTimeFrame.Enabled = rdbExport.Checked
        dtpStart.Enabled = rdbExport.Checked
        dtpEnd.Enabled = rdbExport.Checked
        cmbFormat.Enabled = rdbExport.Checked
        lblTable.Enabled = rdbExport.Checked
        lblTimeFrame.Enabled = rdbExport.Checked
        lblStartDate.Enabled = rdbExport.Checked
        lblEndDate.Enabled = rdbExport.Checked
        lblFormat.Enabled = rdbExport.Checked
    End Sub

    ''' <summary>
    ''' Clicking the path label opens the folder dialog just as the button does. The label is
    ''' disabled outside backup mode, and a disabled label raises no mouse events, so this forward
    ''' only works in backup mode.
    ''' </summary>
    Private Sub lblBackupPathValue_Click(sender As Object, e As EventArgs) Handles lblBackupPathValue.Click
        btnBackupPath_Click(sender, e)
    End Sub

    ''' <summary>
    ''' A double click forwards to the same folder dialog.
    ''' </summary>
    Private Sub lblBackupPathValue_DoubleClick(sender As Object, e As EventArgs) Handles lblBackupPathValue.DoubleClick
        btnBackupPath_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Shortens the displayed backup path so that it fits the label's width, ending it with "...".
    ''' </summary>
    Private Sub lblBackupPathValue_TextChanged(sender As Object, e As EventArgs) Handles lblBackupPathValue.TextChanged
        Using G As Graphics = lblBackupPathValue.CreateGraphics
            Dim i As Integer
            Dim tempString As String = ""
            ' Acts only when the label's current text measures wider than the label; otherwise the
            ' text is left as is.
            If G.MeasureString(lblBackupPathValue.Text, lblBackupPathValue.Font).Width > lblBackupPathValue.Width Then
                ' Grows a prefix of MainOptions.BackUpPath one character at a time and stops at
                ' the first prefix that, with three "w" characters added as room for the dots,
                ' reaches the label width. For example, with a 100-pixel label, if prefix plus
                ' "www" first measures 101 pixels at 30 characters, the label shows those 30
                ' characters followed by "...".
                For i = 0 To MainOptions.BackUpPath.Length - 1
                    tempString = MainOptions.BackUpPath.Substring(0, i + 1)
                    If (G.MeasureString(tempString + "www", lblBackupPathValue.Font).Width >= lblBackupPathValue.Width) Then Exit For
                Next
                ' Setting Text raises this handler again, and the shortened text is then measured
                ' against the same width.
                lblBackupPathValue.Text = tempString + "..."
            End If
        End Using
    End Sub

    'Auswahl des Backup Verzeichnisses
    Private Sub btnBackupPath_Click(sender As Object, e As EventArgs) Handles btnBackupPath.Click
        Try
            ' Assigning the stored path can throw; the catch falls back to the user's Documents
            ' folder so the dialog still opens.
            fbdExport.SelectedPath = MainOptions.BackUpPath
        Catch ex As Exception
            fbdExport.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End Try
        If fbdExport.ShowDialog() = DialogResult.OK Then
            ' A cancelled or empty selection leaves BackUpPath and the label unchanged.
            If Not IsNothing(fbdExport.SelectedPath) Then
                If fbdExport.SelectedPath <> "" Then
                    MainOptions.BackUpPath = fbdExport.SelectedPath
                    lblBackupPathValue.Text = MainOptions.BackUpPath
                    ' The tooltip gets the full path because the label text may have been cut to
                    ' fit.
                    ttpButtons(4).SetToolTip(lblBackupPathValue, MainOptions.BackUpPath)
                End If
            End If
        End If
    End Sub

    Private Sub cmbTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTable.SelectedIndexChanged
        ' Index 3 is the reward-point table, which btnNext_Click exports whole without a date
        ' filter, so the time-frame and date controls are turned off for it. An index of -1 leaves
        ' the current state untouched.
        If cmbTable.SelectedIndex > -1 Then
            If cmbTable.SelectedIndex = 3 Then
                cmbTimeFrame.Enabled = False
                lblTimeFrame.Enabled = False
                dtpStart.Enabled = False
                dtpEnd.Enabled = False
                lblStartDate.Enabled = False
                lblEndDate.Enabled = False
            Else
                cmbTimeFrame.Enabled = True
                lblTimeFrame.Enabled = True
                dtpStart.Enabled = True
                dtpEnd.Enabled = True
                lblStartDate.Enabled = True
                lblEndDate.Enabled = True
            End If
        End If
    End Sub

    Private Sub cmbTimeFrame_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTimeFrame.SelectedIndexChanged

        ' Indices 0 to 4 match the five time-frame items from SetLanguageExport (day, week, month,
        ' year, all data) and pass a count of 1 with the matching unit letter. Any other state,
        ' including -1 after free text, uses the "m" unit.
        If cmbTimeFrame.SelectedIndex > -1 Then
            If cmbTimeFrame.SelectedIndex = 0 Then
                Determine_StartEndDate(StartDate, EndDate, 1, "d")
            ElseIf cmbTimeFrame.SelectedIndex = 1 Then
                Determine_StartEndDate(StartDate, EndDate, 1, "w")
            ElseIf cmbTimeFrame.SelectedIndex = 2 Then
                Determine_StartEndDate(StartDate, EndDate, 1, "m")
            ElseIf cmbTimeFrame.SelectedIndex = 3 Then
                Determine_StartEndDate(StartDate, EndDate, 1, "y")
            ElseIf cmbTimeFrame.SelectedIndex = 4 Then
                Determine_StartEndDate(StartDate, EndDate, 1, "a")
            End If
        Else
            Determine_StartEndDate(StartDate, EndDate, 1, "m")
        End If

        ' The new StartDate and EndDate are pushed into the pickers with the guard lowered, so the
        ' pickers' handlers do not replace the chosen item text with "user defined...".
        ManualDateChange = False
        dtpStart.Value = StartDate
        dtpEnd.Value = EndDate
        ManualDateChange = True

    End Sub

    ''' <summary>
    ''' Handles a time frame typed by hand: on Enter, Suggest_TimeFrame interprets the typed text,
    ''' and any other key passes through untouched.
    ''' </summary>
    Private Sub cmbTimeFrame_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbTimeFrame.KeyPress
        Dim manualRequest As String = ""
        Dim suggestText As String = ""
        Dim suggestClassification As Integer = -1
        Dim suggestTypeIndex As Integer = -1
        Dim suggestType As String = ""
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            manualRequest = cmbTimeFrame.Text
            ' After the call, the code reads suggestClassification, suggestTypeIndex and
            ' suggestType to decide what to do. An empty suggestText leaves the text and dates as
            ' they were, apart from reloading the pickers below.
            suggestText = Suggest_TimeFrame(manualRequest, suggestClassification, suggestTypeIndex, suggestType)
            If suggestText <> "" Then
                cmbTimeFrame.Text = suggestText
                ' Wenn Klassifizierung erfolgreich war
                If suggestClassification > -1 Then
                    'Bei Schnellauswahl
                    If suggestClassification < 5 Then
                        ' Selecting an item raises cmbTimeFrame_SelectedIndexChanged, which
                        ' computes the range and replaces the typed text with the item's text.
                        cmbTimeFrame.SelectedIndex = suggestClassification
                    Else
                        'Nicht setzen des SelectedIndex löst bereits ändern des Datums aus
                        cmbTimeFrame.SelectedIndex = -1
                    End If
                Else
                    'Verschieben des gewählten Datumsabschnitts (Tage, Monate, Jahre, etc.)
                    If (suggestTypeIndex > -1 And suggestType <> "") Then
                        ' Passes the interpreted count and unit instead of the fixed count of 1
                        ' used by the quick-selection items.
                        Determine_StartEndDate(StartDate, EndDate, suggestTypeIndex, suggestType)
                    End If
                End If
            End If
            ' Selecting all the text lets the user type the next request over it. The pickers are
            ' reloaded in every Enter case, including when the dates already changed through
            ' SelectedIndexChanged.
            cmbTimeFrame.SelectAll()
            ManualDateChange = False
            dtpStart.Value = StartDate
            dtpEnd.Value = EndDate
            ManualDateChange = True
        End If
    End Sub

    Private Sub dtpStart_ValueChanged(sender As Object, e As EventArgs) Handles dtpStart.ValueChanged
        ' Only user edits get through. For example, with End on the 10th and the user setting
        ' Start to the 15th, End is pushed to the 15th. That assignment runs dtpEnd_ValueChanged
        ' with the guard still up, so both properties end on the 15th.
        If ManualDateChange Then
            If dtpStart.Value <> StartDate Then
                ' The German text is used for "Deutsch"; any other language value gets the English
                ' text.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        cmbTimeFrame.Text = "benutzerdefiniert..."
                    Case "English"
                        cmbTimeFrame.Text = "user defined..."
                    Case Else
                        cmbTimeFrame.Text = "user defined..."
                End Select
                ' A start date after the end date moves the end date forward, keeping start no
                ' later than end.
                If dtpStart.Value > dtpEnd.Value Then
                    dtpEnd.Value = dtpStart.Value
                End If
                ' Both properties are copied from the pickers, because the clamp above may have
                ' moved the other picker.
                StartDate = dtpStart.Value
                EndDate = dtpEnd.Value
            End If
        End If
    End Sub

    Private Sub dtpEnd_ValueChanged(sender As Object, e As EventArgs) Handles dtpEnd.ValueChanged
        ' Mirror of dtpStart_ValueChanged: an end date set before the start date pulls the start
        ' date back to it.
        If ManualDateChange Then
            If dtpEnd.Value <> EndDate Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        cmbTimeFrame.Text = "benutzerdefiniert..."
                    Case "English"
                        cmbTimeFrame.Text = "user defined..."
                    Case Else
                        cmbTimeFrame.Text = "user defined..."
                End Select
                If dtpStart.Value > dtpEnd.Value Then
                    dtpStart.Value = dtpEnd.Value
                End If
                StartDate = dtpStart.Value
                EndDate = dtpEnd.Value
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without writing any file.
        Me.Close()
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        'Backup oder Export anstoßen
        Dim SaveFile As MsgBoxResult
        Dim SeperatorCharacter As String = ""
        Dim FileExt As String = ""
        Dim FileName As String = ""
        Dim ErrorFlag As Boolean = False
        Dim TempTabView As New DataTable
        'Tausender Trennzeichen und Dezimal Trennzeichen (. oder ,) der CurrentInfo auslesen
        Dim myFormat As NumberFormatInfo = NumberFormatInfo.CurrentInfo
        ' Set to True only when the user answers No to the comma warning; it then skips the whole
        ' export branch.
        Dim CommaCharacterProblem As Boolean = False
        ' Backup mode writes every table and settings file into a folder named after the chosen
        ' .hbb file, then writes the .hbb file itself.
        If rdbBackup.Checked Then
            Select Case MainOptions.Language
                Case "Deutsch"
                    sfdExport.Filter = "HBB Dateien (*.hbb)|*.hbb"
                Case "English"
                    sfdExport.Filter = "HBB Files (*.hbb)|*.hbb"
                Case Else
                    sfdExport.Filter = "HBB Files (*.hbb)|*.hbb"
            End Select
            Try
                ' If assigning the stored path throws, the Backup folder under HomePath is used
                ' instead.
                sfdExport.InitialDirectory = MainOptions.BackUpPath
            Catch ex As Exception
                sfdExport.InitialDirectory = HomePath + "Backup"
            End Try
            ' The suggested file name carries today's date formatted as yyyyMMdd.
            sfdExport.FileName = "Backup_HB90_" + Format(Today.Date, "yyyyMMdd") + ".hbb"
            If sfdExport.ShowDialog() = DialogResult.OK Then
                Try
                    ' Ein Verzeichnis anlegen wenn nicht vorhanden
                    Directory.CreateDirectory(sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\HBDaten")
                    ' Remove(Length - 4) drops the last four characters, the ".hbb" extension. For
                    ' D:\Save\x.hbb the tables go under D:\Save\x\HBDaten and the category and
                    ' option files into D:\Save\x. All four tables use ";" as separator.
                    Write_CSV(TableIncome, sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\HBDaten\DataIncome_90.csv", ";", ErrorFlag)
                    Write_CSV(TableExpFix, sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\HBDaten\DataExpFix_90.csv", ";", ErrorFlag)
                    Write_CSV(TableExpVar, sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\HBDaten\DataExpVar_90.csv", ";", ErrorFlag)
                    Write_CSV(TableRewPoints, sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\HBDaten\RewardPoints.csv", ";", ErrorFlag)
                    ' The category lists and main options are written to the base folder, not to
                    ' HBDaten.
                    Categ_Write(CategInc, sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\KategEin.hb")
                    Categ_Write(CategExpFix, sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\KategAusFix.hb")
                    Categ_Write(CategExpVar, sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\KategAusVar.hb")
                    MainOptions_Write(sfdExport.FileName.Remove(sfdExport.FileName.Length - 4) + "\MainOptions.hb")
                    ' BackUpPath is remembered only when the chosen file lies outside the default
                    ' Backup folder under HomePath. The test is a plain substring check on the
                    ' full file name.
                    If sfdExport.FileName.Contains(HomePath + "Backup") = False Then
                        MainOptions.BackUpPath = GetDirectoryNameFromPath(sfdExport.FileName)
                    End If
                    ' The .hbb file holds only the current date and time as one BinaryWriter
                    ' string. It is created after the data files, so any exception in those writes
                    ' skips it.
                    Dim writer = New FileStream(sfdExport.FileName, FileMode.Create, FileAccess.Write)
                    Dim bw As New BinaryWriter(writer)
                    bw.Write(CStr(Now))
                    bw.Close()
                    ' ErrorFlag is tested only once, after every file has been written, so the
                    ' user sees a single message for the whole backup.
                    If ErrorFlag = False Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                MsgBox("Backup Ihrer Daten wurde erfolgreich abgeschlossen. Im Menüpunkt 'Home' - 'Import' kӧnnen Sie von nun an diesen Datenstand wiederherstellen.", MsgBoxStyle.OkOnly, MsgTitle)
                            Case "English"
                                MsgBox("Backup of your data completed successfully. From now on, you can restore to this level of data via the menu point 'Home' - 'Import'.", MsgBoxStyle.OkOnly, MsgTitle)
                            Case Else
                                MsgBox("Backup of your data completed successfully. From now on, you can restore to this level of data via the menu point 'Home' - 'Import'.", MsgBoxStyle.OkOnly, MsgTitle)
                        End Select
                    Else
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                MsgBox("Unbekannter Fehler bei der Datensicherung. Bitte nehmen Sie Kontakt zu Brightfield Apps auf um das Problem zu lӧsen.", MsgBoxStyle.OkOnly, MsgTitle)
                            Case "English"
                                MsgBox("Unspecified error during data backup. Please contact Brightfield Apps to find a solution for this problem.", MsgBoxStyle.OkOnly, MsgTitle)
                            Case Else
                                MsgBox("Unspecified error during data backup. Please contact Brightfield Apps to find a solution for this problem.", MsgBoxStyle.OkOnly, MsgTitle)
                        End Select
                    End If

                    ' The form closes after either message. An exception jumps to the catch, which
                    ' shows its message and leaves the form open.
                    Me.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
                End Try
            End If

            'Export
        ElseIf rdbExport.Checked Then
            'Seperator Character
            If cmbFormat.SelectedIndex = 0 Or cmbFormat.SelectedIndex = 2 Then
                ' The separator follows the format index from SetLanguageExport: 0 and 2 give a
                ' semicolon, 1 and 3 a comma, 4 a tab, and 5 (HTML) none.
                SeperatorCharacter = ";"
            ElseIf cmbFormat.SelectedIndex = 1 Or cmbFormat.SelectedIndex = 3 Then
                SeperatorCharacter = ","
            ElseIf cmbFormat.SelectedIndex = 4 Then
                SeperatorCharacter = vbTab
            Else
                SeperatorCharacter = ""
            End If
            'Test auf Kommazeichen als Dezimaltrenner bei Auswahl auch als Trennzeichen
            If SeperatorCharacter = "," Then
                'nur weiter machen wenn Dezimaltrennzeichen (normal) auch mit , definiert ist
                If myFormat.NumberDecimalSeparator = "," Then
                    ' Warns only when the current culture's decimal separator is also a comma. For
                    ' example, an amount 12,50 would then split into the two fields 12 and 50 in a
                    ' comma-separated file.
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            SaveFile = MsgBox("Das Kommazeichen wird von Ihrem System bereits als Dezimaltrennzeichen für Zahlen verwendet. Dies wird zu Problemen bei der Weiterverarbeitung der exportierten Daten führen. Wӓhlen Sie stattdessen Semikolon als Trennzeichen. Mӧchten Sie mit dem Export trotzdem fortfahren?", MsgBoxStyle.YesNo, MsgTitle)
                        Case "English"
                            SaveFile = MsgBox("The comma is already used as decimal seperator for numbers by your system. This will lead to problems when your exported data is read in by other applications. Select the semilcolon as seperator instead. Do you want to proceed with the export anyway?", MsgBoxStyle.YesNo, MsgTitle)
                        Case Else
                            SaveFile = MsgBox("The comma is already used as decimal seperator for numbers by your system. This will lead to problems when your exported data is read in by other applications. Select the semilcolon as seperator instead. Do you want to proceed with the export anyway?", MsgBoxStyle.YesNo, MsgTitle)
                    End Select
                End If
                ' When no warning was shown, SaveFile keeps its default value, which is not No, so
                ' the export continues.
                If SaveFile = MsgBoxResult.No Then
                    CommaCharacterProblem = True
                End If
            Else
                CommaCharacterProblem = False
            End If
            If Not CommaCharacterProblem Then
                'Wahl der Tabelle nur für finale Zuweisung des Tabellennamens
                'File Extension
                If cmbFormat.SelectedIndex = 0 Or cmbFormat.SelectedIndex = 1 Then
                    ' The extension follows the same index: 0 and 1 give .csv, 2 to 4 give .txt,
                    ' and 5 gives .html.
                    FileExt = ".csv"
                ElseIf cmbFormat.SelectedIndex = 2 Or cmbFormat.SelectedIndex = 3 Or cmbFormat.SelectedIndex = 4 Then
                    FileExt = ".txt"
                ElseIf cmbFormat.SelectedIndex = 5 Then
                    FileExt = ".html"
                End If
                If cmbTable.SelectedIndex = 0 Then
                    ' Tables 0 to 2 are filtered by StartDate and EndDate into TempTabView, and
                    ' the file name carries both dates as yyyyMMdd joined by "-".
                    Transfer_Table_To_TableView(TableIncome, TempTabView, StartDate, EndDate, False)
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            FileName = "Einnahmen_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                        Case "English"
                            FileName = "Income_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                        Case Else
                            FileName = "Income_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                    End Select
                ElseIf cmbTable.SelectedIndex = 1 Then
                    Transfer_Table_To_TableView(TableExpFix, TempTabView, StartDate, EndDate, False)
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            FileName = "AusgabenFix_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                        Case "English"
                            FileName = "FixExpenses_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                        Case Else
                            FileName = "FixExpenses_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                    End Select
                ElseIf cmbTable.SelectedIndex = 2 Then
                    Transfer_Table_To_TableView(TableExpVar, TempTabView, StartDate, EndDate, False)
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            FileName = "AusgabenVariabel_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                        Case "English"
                            FileName = "VariableExpenses_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                        Case Else
                            FileName = "VariableExpenses_" + Format(StartDate, "yyyyMMdd") + "-" + Format(EndDate, "yyyyMMdd")
                    End Select
                ElseIf cmbTable.SelectedIndex = 3 Then
                    ' Reward points take no date range, so their file name has no dates and
                    ' TempTabView stays empty.
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            FileName = "Punktekonten"
                        Case "English"
                            FileName = "RewardPoints"
                        Case Else
                            FileName = "RewardPoints"
                    End Select
                End If

                ' For index 3, TempTabView has no rows, so the reward-point table's own row count
                ' decides instead. An empty result shows a message rather than the save dialog.
                If TempTabView.Rows.Count > 0 Or (cmbTable.SelectedIndex = 3 And TableRewPoints.Rows.Count > 0) Then
                    Try
                        ' If assigning CurrentPath throws, the user's Documents folder is used
                        ' instead.
                        sfdExport.InitialDirectory = MainOptions.CurrentPath
                    Catch ex As Exception
                        sfdExport.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    End Try

                    sfdExport.FileName = FileName + FileExt
                    If FileExt = ".csv" Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                sfdExport.Filter = "CSV Dateien (*.csv)|*.csv"
                            Case "English"
                                sfdExport.Filter = "CSV Files (*.csv)|*.csv"
                            Case Else
                                sfdExport.Filter = "CSV Files (*.csv)|*.csv"
                        End Select
                    ElseIf FileExt = ".txt" Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                sfdExport.Filter = "Textdateien (*.txt)|*.txt"
                            Case "English"
                                sfdExport.Filter = "Text Files (*.txt)|*.txt"
                            Case Else
                                sfdExport.Filter = "Text Files (*.txt)|*.txt"
                        End Select
                    ElseIf FileExt = ".html" Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                sfdExport.Filter = "HTML Dateien (*.html)|*.html"
                            Case "English"
                                sfdExport.Filter = "HTML Files (*.html)|*.html"
                            Case Else
                                sfdExport.Filter = "HTML Files (*.html)|*.html"
                        End Select
                    End If

                    If sfdExport.ShowDialog() = DialogResult.OK Then
                        ' The folder of the saved file becomes CurrentPath, which is the start
                        ' folder for the next export.
                        If Not IsNothing(GetDirectoryNameFromPath(sfdExport.FileName)) Then MainOptions.CurrentPath = GetDirectoryNameFromPath(sfdExport.FileName)
                        If FileExt = ".csv" Or FileExt = ".txt" Then
                            If cmbTable.SelectedIndex = 3 Then
                                ' CSV and TXT both go through Write_CSV and differ only by
                                ' extension and separator. Reward points write the full table; the
                                ' other tables write the filtered copy.
                                Write_CSV(TableRewPoints, sfdExport.FileName, SeperatorCharacter, ErrorFlag)
                            Else
                                Write_CSV(TempTabView, sfdExport.FileName, SeperatorCharacter, ErrorFlag)
                            End If

                        ElseIf FileExt = ".html" Then
                            If cmbTable.SelectedIndex = 3 Then
                                Write_HTML(TableRewPoints, sfdExport.FileName, ErrorFlag)
                            Else
                                Write_HTML(TempTabView, sfdExport.FileName, ErrorFlag)
                            End If
                        End If
                    End If
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            If cmbTable.SelectedIndex = 3 Then
                                MsgBox("Für die Punktekonten sind keine Daten vorhanden. Export nicht möglich.", MsgBoxStyle.OkOnly, MsgTitle)
                            Else
                                MsgBox("Für die gewählte Tabelle sind im selektierten Zeitraum keine Daten vorhanden. Export nicht möglich.", MsgBoxStyle.OkOnly, MsgTitle)
                            End If
                        Case "English"
                            If cmbTable.SelectedIndex = 3 Then
                                MsgBox("There is no data for the reward point accounts. Export not possible.", MsgBoxStyle.OkOnly, MsgTitle)
                            Else
                                MsgBox("There is no data in the selected table for the chosen time frame. Export not possible.", MsgBoxStyle.OkOnly, MsgTitle)
                            End If
                        Case Else
                            If cmbTable.SelectedIndex = 3 Then
                                MsgBox("There is no data for the reward point accounts. Export not possible.", MsgBoxStyle.OkOnly, MsgTitle)
                            Else
                                MsgBox("There is no data in the selected table for the chosen time frame. Export not possible.", MsgBoxStyle.OkOnly, MsgTitle)
                            End If
                    End Select
                End If
            End If
        End If
    End Sub

    Private Sub SetLanguageExport()
        ' ReDim with an upper bound of 5 gives six elements, indices 0 to 5, each filled with a
        ' new ToolTip below.
        ReDim ttpButtons(5)
        For i = 0 To UBound(ttpButtons)
            ttpButtons(i) = New ToolTip
        Next
        'ToolTips
        Select Case MainOptions.Language
            Case "Deutsch"
                ttpButtons(0).SetToolTip(cmbTable, "Tabelle für den Export auswählen...")
                ttpButtons(1).SetToolTip(cmbFormat, "Dateiformat für den Export auswählen...")
                ttpButtons(2).SetToolTip(cmbTimeFrame, "Zeitraum für den Export auswählen...")
                ttpButtons(3).SetToolTip(btnNext, "Zum nächsten Schritt für Backup / Export...")
                ttpButtons(4).SetToolTip(lblBackupPathValue, MainOptions.BackUpPath)
                ttpButtons(5).SetToolTip(btnBackupPath, "Klicken um Backup Verzeichnis zu ändern...")
                Me.Text = "Exportieren / Backup..."
                rdbBackup.Text = "Backup aller Daten..."
                rdbExport.Text = "Export einer ausgewählten Tabelle als Datei..."
                lblTable.Text = "Tabelle"
                lblTimeFrame.Text = "Zeitraum"
                lblStartDate.Text = "Startdatum"
                lblEndDate.Text = "Enddatum"
                lblFormat.Text = "Dateiformat"

                ' The item order in these lists is what the index checks elsewhere rely on:
                ' cmbTable index 3 is reward points, cmbTimeFrame 0 to 4 map to the unit letters,
                ' and cmbFormat 0 to 5 set separator and extension in btnNext_Click.
                cmbTable.Items.Clear()
                cmbTable.Items.Add("Einnahmen")
                cmbTable.Items.Add("Fixe Ausgaben")
                cmbTable.Items.Add("Variable Ausgaben")
                cmbTable.Items.Add("Punktekonten")
                ' Setting index 0 raises cmbTable_SelectedIndexChanged, which enables the date
                ' controls before Load applies the mode-based state.
                cmbTable.SelectedIndex = 0
                cmbTimeFrame.Items.Clear()
                cmbTimeFrame.Items.Add("gewählter Tag...")
                cmbTimeFrame.Items.Add("gewählte Woche...")
                cmbTimeFrame.Items.Add("gewählter Monat...")
                cmbTimeFrame.Items.Add("gewähltes Jahr...")
                cmbTimeFrame.Items.Add("alle Daten...")
                cmbFormat.Items.Clear()
                cmbFormat.Items.Add("*.csv (Semikolon getrennt)")
                cmbFormat.Items.Add("*.csv (Komma getrennt)")
                cmbFormat.Items.Add("*.txt (Semikolon getrennt)")
                cmbFormat.Items.Add("*.txt (Komma getrennt)")
                cmbFormat.Items.Add("*.txt (Tabulator getrennt)")
                cmbFormat.Items.Add("*.html (Web Page)")
                ' Semicolon-separated CSV is the default format.
                cmbFormat.SelectedIndex = 0
                btnCancel.Text = "Abbrechen"
                btnNext.Text = "Weiter..."
            Case "English"
                ttpButtons(0).SetToolTip(cmbTable, "Select table for export...")
                ttpButtons(1).SetToolTip(cmbFormat, "Select file format for export...")
                ttpButtons(2).SetToolTip(cmbTimeFrame, "Select time frame for export...")
                ttpButtons(3).SetToolTip(btnNext, "Next step for backup / export...")
                ttpButtons(4).SetToolTip(lblBackupPathValue, MainOptions.BackUpPath)
                ttpButtons(5).SetToolTip(btnBackupPath, "Click to change backup directory...")
                Me.Text = "Export / Backup..."
                rdbBackup.Text = "Backup all data..."
                rdbExport.Text = "Export selected table as file..."
                lblTable.Text = "Table"
                lblTimeFrame.Text = "Time frame"
                lblStartDate.Text = "Start date"
                lblEndDate.Text = "End date"
                lblFormat.Text = "File format"

                ' The English lists keep the same order as the German ones, so the index checks
                ' hold in every language.
                cmbTable.Items.Clear()
                cmbTable.Items.Add("Income")
                cmbTable.Items.Add("Fixed Expenses")
                cmbTable.Items.Add("Variable Expenses")
                cmbTable.Items.Add("Reward Points")
                cmbTable.SelectedIndex = 0

                cmbTimeFrame.Items.Clear()
                cmbTimeFrame.Items.Add("selected day...")
                cmbTimeFrame.Items.Add("selected week...")
                cmbTimeFrame.Items.Add("selected month...")
                cmbTimeFrame.Items.Add("selected year...")
                cmbTimeFrame.Items.Add("all data...")

                cmbFormat.Items.Clear()
                cmbFormat.Items.Add("*.csv (Semicolon Delimited)")
                cmbFormat.Items.Add("*.csv (Comma Delimited)")
                cmbFormat.Items.Add("*.txt (Semicolon Delimited)")
                cmbFormat.Items.Add("*.txt (Comma Delimited)")
                cmbFormat.Items.Add("*.txt (Tab Delimited)")
                cmbFormat.Items.Add("*.html (Web Page)")
                cmbFormat.SelectedIndex = 0
                btnCancel.Text = "Cancel"
                btnNext.Text = "Next..."

            Case Else
                ttpButtons(0).SetToolTip(cmbTable, "Select table for export...")
                ttpButtons(1).SetToolTip(cmbFormat, "Select file format for export...")
                ttpButtons(2).SetToolTip(cmbTimeFrame, "Select time frame for export...")
                ttpButtons(3).SetToolTip(btnNext, "Next step for backup / export...")
                ttpButtons(4).SetToolTip(lblBackupPathValue, MainOptions.BackUpPath)
                ttpButtons(5).SetToolTip(btnBackupPath, "Click to change backup directory...")
                Me.Text = "Export / Backup..."
                rdbBackup.Text = "Backup all data..."
                rdbExport.Text = "Export selected table as file..."
                lblTable.Text = "Table"
                lblTimeFrame.Text = "Time frame"
                lblStartDate.Text = "Start date"
                lblEndDate.Text = "End date"
                lblFormat.Text = "File format"

                ' Same items and order as the English case, for any other language value.
                cmbTable.Items.Clear()
                cmbTable.Items.Add("Income")
                cmbTable.Items.Add("Fixed Expenses")
                cmbTable.Items.Add("Variable Expenses")
                cmbTable.Items.Add("Reward Points")
                cmbTable.SelectedIndex = 0

                cmbTimeFrame.Items.Clear()
                cmbTimeFrame.Items.Add("selected day...")
                cmbTimeFrame.Items.Add("selected week...")
                cmbTimeFrame.Items.Add("selected month...")
                cmbTimeFrame.Items.Add("selected year...")
                cmbTimeFrame.Items.Add("all data...")

                cmbFormat.Items.Clear()
                cmbFormat.Items.Add("*.csv (Semicolon Delimited)")
                cmbFormat.Items.Add("*.csv (Comma Delimited)")
                cmbFormat.Items.Add("*.txt (Semicolon Delimited)")
                cmbFormat.Items.Add("*.txt (Comma Delimited)")
                cmbFormat.Items.Add("*.txt (Tab Delimited)")
                cmbFormat.Items.Add("*.html (Web Page)")
                cmbFormat.SelectedIndex = 0
                btnCancel.Text = "Cancel"
                btnNext.Text = "Next..."

        End Select
    End Sub

End Class
