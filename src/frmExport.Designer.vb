<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExport))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.rdbBackup = New System.Windows.Forms.RadioButton()
        Me.rdbExport = New System.Windows.Forms.RadioButton()
        Me.cmbTable = New System.Windows.Forms.ComboBox()
        Me.cmbTimeFrame = New System.Windows.Forms.ComboBox()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.lblTimeFrame = New System.Windows.Forms.Label()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.cmbFormat = New System.Windows.Forms.ComboBox()
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.sfdExport = New System.Windows.Forms.SaveFileDialog()
        Me.lblBackupPath = New System.Windows.Forms.Label()
        Me.lblBackupPathValue = New System.Windows.Forms.Label()
        Me.btnBackupPath = New System.Windows.Forms.Button()
        Me.fbdExport = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(230, 307)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(110, 25)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next..."
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'rdbBackup
        '
        Me.rdbBackup.AutoSize = True
        Me.rdbBackup.Location = New System.Drawing.Point(12, 12)
        Me.rdbBackup.Name = "rdbBackup"
        Me.rdbBackup.Size = New System.Drawing.Size(99, 17)
        Me.rdbBackup.TabIndex = 1
        Me.rdbBackup.TabStop = True
        Me.rdbBackup.Text = "Backup all data"
        Me.rdbBackup.UseVisualStyleBackColor = True
        '
        'rdbExport
        '
        Me.rdbExport.AutoSize = True
        Me.rdbExport.Location = New System.Drawing.Point(12, 98)
        Me.rdbExport.Name = "rdbExport"
        Me.rdbExport.Size = New System.Drawing.Size(163, 17)
        Me.rdbExport.TabIndex = 3
        Me.rdbExport.TabStop = True
        Me.rdbExport.Text = "Export selected table as file..."
        Me.rdbExport.UseVisualStyleBackColor = True
        '
        'cmbTable
        '
        Me.cmbTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTable.FormattingEnabled = True
        Me.cmbTable.Location = New System.Drawing.Point(106, 131)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(234, 21)
        Me.cmbTable.TabIndex = 4
        '
        'cmbTimeFrame
        '
        Me.cmbTimeFrame.FormattingEnabled = True
        Me.cmbTimeFrame.Location = New System.Drawing.Point(106, 167)
        Me.cmbTimeFrame.Name = "cmbTimeFrame"
        Me.cmbTimeFrame.Size = New System.Drawing.Size(234, 21)
        Me.cmbTimeFrame.TabIndex = 5
        '
        'dtpStart
        '
        Me.dtpStart.Location = New System.Drawing.Point(169, 194)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(171, 20)
        Me.dtpStart.TabIndex = 6
        '
        'lblTable
        '
        Me.lblTable.AutoSize = True
        Me.lblTable.Location = New System.Drawing.Point(33, 134)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(34, 13)
        Me.lblTable.TabIndex = 6
        Me.lblTable.Text = "Table"
        '
        'lblTimeFrame
        '
        Me.lblTimeFrame.AutoSize = True
        Me.lblTimeFrame.Location = New System.Drawing.Point(33, 170)
        Me.lblTimeFrame.Name = "lblTimeFrame"
        Me.lblTimeFrame.Size = New System.Drawing.Size(59, 13)
        Me.lblTimeFrame.TabIndex = 6
        Me.lblTimeFrame.Text = "Time frame"
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Location = New System.Drawing.Point(103, 197)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(53, 13)
        Me.lblStartDate.TabIndex = 6
        Me.lblStartDate.Text = "Start date"
        '
        'dtpEnd
        '
        Me.dtpEnd.Location = New System.Drawing.Point(169, 220)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(171, 20)
        Me.dtpEnd.TabIndex = 7
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Location = New System.Drawing.Point(103, 223)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(50, 13)
        Me.lblEndDate.TabIndex = 6
        Me.lblEndDate.Text = "End date"
        '
        'cmbFormat
        '
        Me.cmbFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormat.FormattingEnabled = True
        Me.cmbFormat.Location = New System.Drawing.Point(106, 256)
        Me.cmbFormat.Name = "cmbFormat"
        Me.cmbFormat.Size = New System.Drawing.Size(234, 21)
        Me.cmbFormat.TabIndex = 8
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Location = New System.Drawing.Point(33, 259)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(55, 13)
        Me.lblFormat.TabIndex = 6
        Me.lblFormat.Text = "File format"
        '
        'lblBackupPath
        '
        Me.lblBackupPath.AutoSize = True
        Me.lblBackupPath.Location = New System.Drawing.Point(33, 48)
        Me.lblBackupPath.Name = "lblBackupPath"
        Me.lblBackupPath.Size = New System.Drawing.Size(29, 13)
        Me.lblBackupPath.TabIndex = 6
        Me.lblBackupPath.Text = "Path"
        '
        'lblBackupPathValue
        '
        Me.lblBackupPathValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBackupPathValue.Location = New System.Drawing.Point(106, 44)
        Me.lblBackupPathValue.Name = "lblBackupPathValue"
        Me.lblBackupPathValue.Size = New System.Drawing.Size(198, 21)
        Me.lblBackupPathValue.TabIndex = 7
        Me.lblBackupPathValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBackupPath
        '
        Me.btnBackupPath.Location = New System.Drawing.Point(310, 44)
        Me.btnBackupPath.Name = "btnBackupPath"
        Me.btnBackupPath.Size = New System.Drawing.Size(30, 21)
        Me.btnBackupPath.TabIndex = 2
        Me.btnBackupPath.Text = "..."
        Me.btnBackupPath.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(106, 307)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 25)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 346)
        Me.Controls.Add(Me.btnBackupPath)
        Me.Controls.Add(Me.lblBackupPathValue)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.lblFormat)
        Me.Controls.Add(Me.lblTimeFrame)
        Me.Controls.Add(Me.lblBackupPath)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.dtpEnd)
        Me.Controls.Add(Me.dtpStart)
        Me.Controls.Add(Me.cmbTimeFrame)
        Me.Controls.Add(Me.cmbFormat)
        Me.Controls.Add(Me.cmbTable)
        Me.Controls.Add(Me.rdbExport)
        Me.Controls.Add(Me.rdbBackup)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExport"
        Me.Text = "Backup / Export"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnNext As Button
    Friend WithEvents rdbBackup As RadioButton
    Friend WithEvents rdbExport As RadioButton
    Friend WithEvents cmbTable As ComboBox
    Friend WithEvents cmbTimeFrame As ComboBox
    Friend WithEvents dtpStart As DateTimePicker
    Friend WithEvents lblTable As Label
    Friend WithEvents lblTimeFrame As Label
    Friend WithEvents lblStartDate As Label
    Friend WithEvents dtpEnd As DateTimePicker
    Friend WithEvents lblEndDate As Label
    Friend WithEvents cmbFormat As ComboBox
    Friend WithEvents lblFormat As Label
    Friend WithEvents sfdExport As SaveFileDialog
    Friend WithEvents lblBackupPath As Label
    Friend WithEvents lblBackupPathValue As Label
    Friend WithEvents btnBackupPath As Button
    Friend WithEvents fbdExport As FolderBrowserDialog
    Friend WithEvents btnCancel As Button
End Class
