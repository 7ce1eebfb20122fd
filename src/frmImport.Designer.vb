<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.btnImport = New System.Windows.Forms.Button()
        Me.rdbRestore = New System.Windows.Forms.RadioButton()
        Me.rdbCarryOver = New System.Windows.Forms.RadioButton()
        Me.rdbImport = New System.Windows.Forms.RadioButton()
        Me.dgvBackup = New System.Windows.Forms.DataGridView()
        Me.lblBackup = New System.Windows.Forms.Label()
        Me.cmbCarryOverVersion = New System.Windows.Forms.ComboBox()
        Me.lblImportPath = New System.Windows.Forms.Label()
        Me.lblImportPathValue = New System.Windows.Forms.Label()
        Me.btnImportPath = New System.Windows.Forms.Button()
        Me.ofdImport = New System.Windows.Forms.OpenFileDialog()
        Me.fbdImport = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmbImportTable = New System.Windows.Forms.ComboBox()
        Me.lblImportTable = New System.Windows.Forms.Label()
        Me.cmnContextBackup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnBackUpDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblBackupPath = New System.Windows.Forms.Label()
        Me.lblBackupPathValue = New System.Windows.Forms.Label()
        Me.btnBackupPath = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.dgvBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnContextBackup.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(203, 404)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(110, 25)
        Me.btnImport.TabIndex = 0
        Me.btnImport.Text = "Import..."
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'rdbRestore
        '
        Me.rdbRestore.AutoSize = True
        Me.rdbRestore.Location = New System.Drawing.Point(12, 12)
        Me.rdbRestore.Name = "rdbRestore"
        Me.rdbRestore.Size = New System.Drawing.Size(199, 17)
        Me.rdbRestore.TabIndex = 1
        Me.rdbRestore.TabStop = True
        Me.rdbRestore.Text = "Restore from an earlier point in time..."
        Me.rdbRestore.UseVisualStyleBackColor = True
        '
        'rdbCarryOver
        '
        Me.rdbCarryOver.AutoSize = True
        Me.rdbCarryOver.Location = New System.Drawing.Point(12, 225)
        Me.rdbCarryOver.Name = "rdbCarryOver"
        Me.rdbCarryOver.Size = New System.Drawing.Size(214, 17)
        Me.rdbCarryOver.TabIndex = 3
        Me.rdbCarryOver.TabStop = True
        Me.rdbCarryOver.Text = "Carry over data from previous versions..."
        Me.rdbCarryOver.UseVisualStyleBackColor = True
        '
        'rdbImport
        '
        Me.rdbImport.AutoSize = True
        Me.rdbImport.Location = New System.Drawing.Point(12, 307)
        Me.rdbImport.Name = "rdbImport"
        Me.rdbImport.Size = New System.Drawing.Size(79, 17)
        Me.rdbImport.TabIndex = 5
        Me.rdbImport.TabStop = True
        Me.rdbImport.Text = "Import file..."
        Me.rdbImport.UseVisualStyleBackColor = True
        '
        'dgvBackup
        '
        Me.dgvBackup.AllowUserToAddRows = False
        Me.dgvBackup.AllowUserToDeleteRows = False
        Me.dgvBackup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBackup.Location = New System.Drawing.Point(34, 65)
        Me.dgvBackup.Name = "dgvBackup"
        Me.dgvBackup.ReadOnly = True
        Me.dgvBackup.RowHeadersVisible = False
        Me.dgvBackup.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBackup.Size = New System.Drawing.Size(279, 118)
        Me.dgvBackup.TabIndex = 2
        '
        'lblBackup
        '
        Me.lblBackup.AutoSize = True
        Me.lblBackup.Location = New System.Drawing.Point(249, 186)
        Me.lblBackup.Name = "lblBackup"
        Me.lblBackup.Size = New System.Drawing.Size(64, 13)
        Me.lblBackup.TabIndex = 3
        Me.lblBackup.Text = "backup files"
        Me.lblBackup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCarryOverVersion
        '
        Me.cmbCarryOverVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCarryOverVersion.FormattingEnabled = True
        Me.cmbCarryOverVersion.Location = New System.Drawing.Point(80, 248)
        Me.cmbCarryOverVersion.Name = "cmbCarryOverVersion"
        Me.cmbCarryOverVersion.Size = New System.Drawing.Size(131, 21)
        Me.cmbCarryOverVersion.TabIndex = 4
        '
        'lblImportPath
        '
        Me.lblImportPath.AutoSize = True
        Me.lblImportPath.Location = New System.Drawing.Point(31, 336)
        Me.lblImportPath.Name = "lblImportPath"
        Me.lblImportPath.Size = New System.Drawing.Size(29, 13)
        Me.lblImportPath.TabIndex = 3
        Me.lblImportPath.Text = "Path"
        Me.lblImportPath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblImportPathValue
        '
        Me.lblImportPathValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblImportPathValue.Location = New System.Drawing.Point(80, 332)
        Me.lblImportPathValue.Name = "lblImportPathValue"
        Me.lblImportPathValue.Size = New System.Drawing.Size(197, 21)
        Me.lblImportPathValue.TabIndex = 5
        Me.lblImportPathValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnImportPath
        '
        Me.btnImportPath.Location = New System.Drawing.Point(283, 332)
        Me.btnImportPath.Name = "btnImportPath"
        Me.btnImportPath.Size = New System.Drawing.Size(30, 21)
        Me.btnImportPath.TabIndex = 6
        Me.btnImportPath.Text = "..."
        Me.btnImportPath.UseVisualStyleBackColor = True
        '
        'ofdImport
        '
        Me.ofdImport.FileName = "OpenFileDialog1"
        '
        'cmbImportTable
        '
        Me.cmbImportTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbImportTable.FormattingEnabled = True
        Me.cmbImportTable.Location = New System.Drawing.Point(80, 359)
        Me.cmbImportTable.Name = "cmbImportTable"
        Me.cmbImportTable.Size = New System.Drawing.Size(131, 21)
        Me.cmbImportTable.TabIndex = 7
        '
        'lblImportTable
        '
        Me.lblImportTable.AutoSize = True
        Me.lblImportTable.Location = New System.Drawing.Point(31, 362)
        Me.lblImportTable.Name = "lblImportTable"
        Me.lblImportTable.Size = New System.Drawing.Size(34, 13)
        Me.lblImportTable.TabIndex = 8
        Me.lblImportTable.Text = "Table"
        '
        'cmnContextBackup
        '
        Me.cmnContextBackup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnBackUpDel})
        Me.cmnContextBackup.Name = "cmnContextBackup"
        Me.cmnContextBackup.ShowImageMargin = False
        Me.cmnContextBackup.Size = New System.Drawing.Size(92, 26)
        '
        'cmnBackUpDel
        '
        Me.cmnBackUpDel.Name = "cmnBackUpDel"
        Me.cmnBackUpDel.Size = New System.Drawing.Size(91, 22)
        Me.cmnBackUpDel.Text = "Delete..."
        '
        'lblBackupPath
        '
        Me.lblBackupPath.AutoSize = True
        Me.lblBackupPath.Location = New System.Drawing.Point(31, 44)
        Me.lblBackupPath.Name = "lblBackupPath"
        Me.lblBackupPath.Size = New System.Drawing.Size(29, 13)
        Me.lblBackupPath.TabIndex = 3
        Me.lblBackupPath.Text = "Path"
        Me.lblBackupPath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBackupPathValue
        '
        Me.lblBackupPathValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBackupPathValue.Location = New System.Drawing.Point(80, 40)
        Me.lblBackupPathValue.Name = "lblBackupPathValue"
        Me.lblBackupPathValue.Size = New System.Drawing.Size(197, 21)
        Me.lblBackupPathValue.TabIndex = 5
        Me.lblBackupPathValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBackupPath
        '
        Me.btnBackupPath.Location = New System.Drawing.Point(283, 40)
        Me.btnBackupPath.Name = "btnBackupPath"
        Me.btnBackupPath.Size = New System.Drawing.Size(30, 21)
        Me.btnBackupPath.TabIndex = 6
        Me.btnBackupPath.Text = "..."
        Me.btnBackupPath.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(80, 404)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 25)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(325, 441)
        Me.Controls.Add(Me.lblImportTable)
        Me.Controls.Add(Me.cmbImportTable)
        Me.Controls.Add(Me.btnBackupPath)
        Me.Controls.Add(Me.btnImportPath)
        Me.Controls.Add(Me.lblBackupPathValue)
        Me.Controls.Add(Me.lblImportPathValue)
        Me.Controls.Add(Me.cmbCarryOverVersion)
        Me.Controls.Add(Me.lblBackupPath)
        Me.Controls.Add(Me.lblImportPath)
        Me.Controls.Add(Me.lblBackup)
        Me.Controls.Add(Me.dgvBackup)
        Me.Controls.Add(Me.rdbImport)
        Me.Controls.Add(Me.rdbCarryOver)
        Me.Controls.Add(Me.rdbRestore)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImport"
        Me.Text = "Import"
        CType(Me.dgvBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnContextBackup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents rdbRestore As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCarryOver As System.Windows.Forms.RadioButton
    Friend WithEvents rdbImport As System.Windows.Forms.RadioButton
    Friend WithEvents dgvBackup As System.Windows.Forms.DataGridView
    Friend WithEvents lblBackup As System.Windows.Forms.Label
    Friend WithEvents cmbCarryOverVersion As System.Windows.Forms.ComboBox
    Friend WithEvents lblImportPath As System.Windows.Forms.Label
    Friend WithEvents lblImportPathValue As System.Windows.Forms.Label
    Friend WithEvents btnImportPath As System.Windows.Forms.Button
    Friend WithEvents ofdImport As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fbdImport As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmbImportTable As System.Windows.Forms.ComboBox
    Friend WithEvents lblImportTable As System.Windows.Forms.Label
    Friend WithEvents cmnContextBackup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnBackUpDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblBackupPath As System.Windows.Forms.Label
    Friend WithEvents lblBackupPathValue As System.Windows.Forms.Label
    Friend WithEvents btnBackupPath As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
