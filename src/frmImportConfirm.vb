' Shows a confirmation dialog before an import or a backup restore and, on OK for a restore, loads
' the backup's data, categories and options through mdlDataInOut. The caller sets TableName and
' FileName before showing the form, because Load uses both to read the backup's leading string and
' to build the localized warning. Cancel starts True at Load and turns False only when OK
' completes, so the caller can tell a confirmation from a dismissed dialog. For any TableName
' other than "Backup", OK reads nothing and only clears Cancel.
Imports System.IO

Public Class frmImportConfirm
    ''' <summary>
    ''' Compared against "Backup" in both Load and OK; any other value selects the import wording
    ''' and skips the restore.
    ''' </summary>
    Private _TableName As String
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property

    ''' <summary>
    ''' For a restore, the path of the backup file: its leading string supplies the date in the
    ''' warning, and the same path without ".hbb" is used as the backup folder.
    ''' </summary>
    Private _FileName As String
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
        End Set
    End Property

    Private _Cancel As Boolean
    Public Property Cancel() As Boolean
        Get
            Return _Cancel
        End Get
        Set(ByVal value As Boolean)
            _Cancel = value
        End Set
    End Property

    Private Sub frmImportConfirm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call SetLanguageImportConfirm()
        ' Set after the labels are built, so closing the form any way other than OK reports a
        ' cancel.
        Cancel = True
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim FullVersion As Boolean = False
        Dim BackupPath As String = ""
        Dim Language As String = ""
        Dim DefCurr As mdlDataInOut.Curr
        Dim Path As String = ""
        Dim sDate As String = ""
        Dim FileName As String = ""
        Dim DT As New DataTable

        ' Four settings are copied before the restore because MainOptions_Read below replaces
        ' MainOptions with the backup's values.
        If TableName = "Backup" Then
            FullVersion = mdlDataInOut.MainOptions.FullVersion
            BackupPath = mdlDataInOut.MainOptions.BackUpPath
            Language = mdlDataInOut.MainOptions.Language
            DefCurr = mdlDataInOut.MainOptions.DefCurr


            ' Replace strips every ".hbb" in the string, not only the extension; for example
            ' C:\Data\Save.hbb becomes the folder C:\Data\Save, to which the fixed file names
            ' below are appended.
            Path = Me.FileName.Replace(".hbb", "")
            ' A path containing "HB70" anywhere, including in a parent folder, goes to
            ' HBData_ImportBackup_70 instead of HBData_Read; both receive the folder with a
            ' trailing backslash.
            If Path.Contains("HB70") Then
                Call mdlDataInOut.HBData_ImportBackup_70(Path & "\")
            Else
                Call mdlDataInOut.HBData_Read(Path & "\")
            End If
            ' Reward points and three category collections are each filled from a fixed file name
            ' inside the same folder, after the main data.
            Call mdlDataInOut.Read_HBRewPoints(Path & "\HBDaten\RewardPoints.csv")
            Call mdlDataInOut.Categ_ReadIn(mdlDataInOut.CategInc, Path & "\KategEin.hb")
            Call mdlDataInOut.Categ_ReadIn(mdlDataInOut.CategExpFix, Path & "\KategAusFix.hb")
            Call mdlDataInOut.Categ_ReadIn(mdlDataInOut.CategExpVar, Path & "\KategAusVar.hb")

            ' Options are read from the backup folder and then overwritten with the values
            ' saved above.
            Call mdlDataInOut.MainOptions_Read(Path & "\MainOptions.hb")

            mdlDataInOut.MainOptions.BackUpPath = BackupPath
            mdlDataInOut.MainOptions.Language = Language
            mdlDataInOut.MainOptions.DefCurr = DefCurr

            ' FullVersion ends True if either the backup or the settings from before the restore
            ' had it, so a restore never turns it off.
            If mdlDataInOut.MainOptions.FullVersion Or FullVersion = True Then
                mdlDataInOut.MainOptions.FullVersion = True
            End If

        End If

        ' Reached on OK for both restore and import; an exception in the reads above leaves Cancel
        ' True and the form open.
        Cancel = False

        Me.Close()

    End Sub

    Private Sub SetLanguageImportConfirm()
        Dim sDate As Date = Nothing

        If Me.TableName = "Backup" Then
            Try
                ' The first value in the file is read as a length-prefixed BinaryReader string and
                ' converted to Date for the warning; a missing file or an unconvertible value goes
                ' to the Catch, which shows a message and then still lets the labels be built.
                Using fStreamBackup As New FileStream(Me.FileName, FileMode.Open, FileAccess.Read)
                    Using fBackupRead As New BinaryReader(fStreamBackup)
                        sDate = fBackupRead.ReadString
                    End Using
                End Using
            Catch ex As Exception
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Es wurden Probleme beim Einlesen der Datei festgestellt.", , MsgTitle)
                    Case "English"
                        MsgBox("Problems were encountered trying to read the file.", , MsgTitle)
                    Case Else
                        MsgBox("Problems were encountered trying to read the file.", , MsgTitle)
                End Select
            End Try
        End If

        ' Any language other than "Deutsch" or "English" falls back to the English text; for a
        ' restore, the date read above appears twice in the warning.
        Select Case mdlDataInOut.MainOptions.Language
            Case "Deutsch"

                If Me.TableName = "Backup" Then
                    Me.Text = "Wiederherstellung..."
                    Me.lblWarningText.Text = "Sind Sie sicher, dass Sie alle Daten auf den " & sDate & " zurücksetzen mӧchten? Es besteht nachtrӓglich keine Mӧglichleit mehr diesen Vorgang rückgӓngig zu machen. Alle Daten die nach dem " & sDate & " eingegeben wurden werden permanent gelӧscht."
                Else
                    Me.Text = "Import..."
                    Me.lblWarningText.Text = "Der Inhalt der zu importierenden Datei wird zum Inhalt der ausgewӓhlten Tabelle hinzugefügt, vorrausgesetzt die Formatierung der Import Datei ist korrekt. Ihre bestehenden Daten werden nicht verӓndert. Alle Datensӓtze aus der Datei werden neue Eintrӓge. Sollten Sie Probleme beim Importieren bekommen (z.B. Fehler beim Einlesen), wenden Sie sich bitte an Talmera Software."
                End If

            Case "English"

                If Me.TableName = "Backup" Then
                    Me.Text = "Restore data..."
                    Me.lblWarningText.Text = "Are you sure you want to restore all data to " & sDate & "? After you click OK, there is no possibility to go back. All data entered after " & sDate & " will be permanently deleted."
                Else
                    Me.Text = "Import..."
                    Me.lblWarningText.Text = "The content of the import file will be added to the selected table, provided the format of the input file is correct. Your existing data will not be altered. All lines of the file will be new entries. If you encounter any problems during import (e.g. error message during read in), please contact Talmera Software."
                End If

            Case Else

                If Me.TableName = "Backup" Then
                    Me.Text = "Restore data..."
                    Me.lblWarningText.Text = "Are you sure you want to restore all data to " & sDate & "? After you click OK, there is no possibility to go back. All data entered after " & sDate & " will be permanently deleted."
                Else
                    Me.Text = "Import..."
                    Me.lblWarningText.Text = "The content of the import file will be added to the selected table, provided the format of the input file is correct. Your existing data will not be altered. All lines of the file will be new entries. If you encounter any problems during import (e.g. error message during read in), please contact Talmera Software."
                End If

        End Select

    End Sub

End Class
