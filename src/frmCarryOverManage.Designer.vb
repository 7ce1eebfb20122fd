<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCarryOverManage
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCarryOverManage))
        Me.tabIncExpFix = New System.Windows.Forms.TabControl()
        Me.tabIncome = New System.Windows.Forms.TabPage()
        Me.btnEditIncome = New System.Windows.Forms.Button()
        Me.btnDelIncome = New System.Windows.Forms.Button()
        Me.dgvIncome = New System.Windows.Forms.DataGridView()
        Me.tabExpFix = New System.Windows.Forms.TabPage()
        Me.btnDelExpFix = New System.Windows.Forms.Button()
        Me.btnEditExpFix = New System.Windows.Forms.Button()
        Me.dgvExpFix = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cmnContextHeader = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnResetColWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnContextIncExpFix = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnWeekly = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnBiWeekly = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnMonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnQuarterly = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnSemiAnnual = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnAnnual = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnUserDefined = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabIncExpFix.SuspendLayout()
        Me.tabIncome.SuspendLayout()
        CType(Me.dgvIncome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabExpFix.SuspendLayout()
        CType(Me.dgvExpFix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnContextHeader.SuspendLayout()
        Me.cmnContextIncExpFix.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabIncExpFix
        '
        Me.tabIncExpFix.Controls.Add(Me.tabIncome)
        Me.tabIncExpFix.Controls.Add(Me.tabExpFix)
        Me.tabIncExpFix.Location = New System.Drawing.Point(12, 12)
        Me.tabIncExpFix.Name = "tabIncExpFix"
        Me.tabIncExpFix.Padding = New System.Drawing.Point(10, 10)
        Me.tabIncExpFix.SelectedIndex = 0
        Me.tabIncExpFix.Size = New System.Drawing.Size(520, 268)
        Me.tabIncExpFix.TabIndex = 0
        '
        'tabIncome
        '
        Me.tabIncome.Controls.Add(Me.btnEditIncome)
        Me.tabIncome.Controls.Add(Me.btnDelIncome)
        Me.tabIncome.Controls.Add(Me.dgvIncome)
        Me.tabIncome.Location = New System.Drawing.Point(4, 36)
        Me.tabIncome.Name = "tabIncome"
        Me.tabIncome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIncome.Size = New System.Drawing.Size(512, 228)
        Me.tabIncome.TabIndex = 0
        Me.tabIncome.Text = "Income"
        Me.tabIncome.UseVisualStyleBackColor = True
        '
        'btnEditIncome
        '
        Me.btnEditIncome.BackgroundImage = My.Resources.Resources.edit
        Me.btnEditIncome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEditIncome.Location = New System.Drawing.Point(6, 187)
        Me.btnEditIncome.Name = "btnEditIncome"
        Me.btnEditIncome.Size = New System.Drawing.Size(35, 35)
        Me.btnEditIncome.TabIndex = 2
        Me.btnEditIncome.UseVisualStyleBackColor = True
        '
        'btnDelIncome
        '
        Me.btnDelIncome.BackgroundImage = My.Resources.Resources.delete
        Me.btnDelIncome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelIncome.Location = New System.Drawing.Point(47, 187)
        Me.btnDelIncome.Name = "btnDelIncome"
        Me.btnDelIncome.Size = New System.Drawing.Size(35, 35)
        Me.btnDelIncome.TabIndex = 1
        Me.btnDelIncome.UseVisualStyleBackColor = True
        '
        'dgvIncome
        '
        Me.dgvIncome.AllowUserToAddRows = False
        Me.dgvIncome.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvIncome.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvIncome.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIncome.Location = New System.Drawing.Point(6, 6)
        Me.dgvIncome.Name = "dgvIncome"
        Me.dgvIncome.ReadOnly = True
        Me.dgvIncome.RowHeadersVisible = False
        Me.dgvIncome.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIncome.Size = New System.Drawing.Size(500, 178)
        Me.dgvIncome.TabIndex = 0
        '
        'tabExpFix
        '
        Me.tabExpFix.Controls.Add(Me.btnDelExpFix)
        Me.tabExpFix.Controls.Add(Me.btnEditExpFix)
        Me.tabExpFix.Controls.Add(Me.dgvExpFix)
        Me.tabExpFix.Location = New System.Drawing.Point(4, 36)
        Me.tabExpFix.Name = "tabExpFix"
        Me.tabExpFix.Padding = New System.Windows.Forms.Padding(3)
        Me.tabExpFix.Size = New System.Drawing.Size(512, 228)
        Me.tabExpFix.TabIndex = 1
        Me.tabExpFix.Text = "Fixed Expenses"
        Me.tabExpFix.UseVisualStyleBackColor = True
        '
        'btnDelExpFix
        '
        Me.btnDelExpFix.BackgroundImage = My.Resources.Resources.delete
        Me.btnDelExpFix.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelExpFix.Location = New System.Drawing.Point(47, 187)
        Me.btnDelExpFix.Name = "btnDelExpFix"
        Me.btnDelExpFix.Size = New System.Drawing.Size(35, 35)
        Me.btnDelExpFix.TabIndex = 2
        Me.btnDelExpFix.UseVisualStyleBackColor = True
        '
        'btnEditExpFix
        '
        Me.btnEditExpFix.BackgroundImage = My.Resources.Resources.edit
        Me.btnEditExpFix.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEditExpFix.Location = New System.Drawing.Point(6, 187)
        Me.btnEditExpFix.Name = "btnEditExpFix"
        Me.btnEditExpFix.Size = New System.Drawing.Size(35, 35)
        Me.btnEditExpFix.TabIndex = 1
        Me.btnEditExpFix.UseVisualStyleBackColor = True
        '
        'dgvExpFix
        '
        Me.dgvExpFix.AllowUserToAddRows = False
        Me.dgvExpFix.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvExpFix.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvExpFix.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExpFix.Location = New System.Drawing.Point(6, 6)
        Me.dgvExpFix.Name = "dgvExpFix"
        Me.dgvExpFix.ReadOnly = True
        Me.dgvExpFix.RowHeadersVisible = False
        Me.dgvExpFix.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvExpFix.Size = New System.Drawing.Size(500, 175)
        Me.dgvExpFix.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(418, 286)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 30)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'cmnContextHeader
        '
        Me.cmnContextHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnResetColWidth})
        Me.cmnContextHeader.Name = "cmnContextHeader"
        Me.cmnContextHeader.ShowImageMargin = False
        Me.cmnContextHeader.Size = New System.Drawing.Size(164, 26)
        '
        'cmnResetColWidth
        '
        Me.cmnResetColWidth.Name = "cmnResetColWidth"
        Me.cmnResetColWidth.Size = New System.Drawing.Size(163, 22)
        Me.cmnResetColWidth.Text = "Reset column width..."
        '
        'cmnContextIncExpFix
        '
        Me.cmnContextIncExpFix.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnWeekly, Me.cmnBiWeekly, Me.cmnMonthly, Me.cmnQuarterly, Me.cmnSemiAnnual, Me.cmnAnnual, Me.cmnUserDefined, Me.cmnRemove})
        Me.cmnContextIncExpFix.Name = "cmnContextIncExpFix"
        Me.cmnContextIncExpFix.Size = New System.Drawing.Size(181, 202)
        '
        'cmnWeekly
        '
        Me.cmnWeekly.Name = "cmnWeekly"
        Me.cmnWeekly.Size = New System.Drawing.Size(180, 22)
        Me.cmnWeekly.Text = "Weekly"
        '
        'cmnBiWeekly
        '
        Me.cmnBiWeekly.Name = "cmnBiWeekly"
        Me.cmnBiWeekly.Size = New System.Drawing.Size(180, 22)
        Me.cmnBiWeekly.Text = "Bi-weekly"
        '
        'cmnMonthly
        '
        Me.cmnMonthly.Name = "cmnMonthly"
        Me.cmnMonthly.Size = New System.Drawing.Size(180, 22)
        Me.cmnMonthly.Text = "Monthly"
        '
        'cmnQuarterly
        '
        Me.cmnQuarterly.Name = "cmnQuarterly"
        Me.cmnQuarterly.Size = New System.Drawing.Size(180, 22)
        Me.cmnQuarterly.Text = "Quarterly"
        '
        'cmnSemiAnnual
        '
        Me.cmnSemiAnnual.Name = "cmnSemiAnnual"
        Me.cmnSemiAnnual.Size = New System.Drawing.Size(180, 22)
        Me.cmnSemiAnnual.Text = "Semi-annually"
        '
        'cmnAnnual
        '
        Me.cmnAnnual.Name = "cmnAnnual"
        Me.cmnAnnual.Size = New System.Drawing.Size(180, 22)
        Me.cmnAnnual.Text = "Annually"
        '
        'cmnUserDefined
        '
        Me.cmnUserDefined.Name = "cmnUserDefined"
        Me.cmnUserDefined.Size = New System.Drawing.Size(180, 22)
        Me.cmnUserDefined.Text = "User defined"
        '
        'cmnRemove
        '
        Me.cmnRemove.Name = "cmnRemove"
        Me.cmnRemove.Size = New System.Drawing.Size(180, 22)
        Me.cmnRemove.Text = "Remove"
        '
        'frmCarryOverManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 326)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabIncExpFix)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(560, 365)
        Me.Name = "frmCarryOverManage"
        Me.Text = "Manage carry over income and expenses..."
        Me.tabIncExpFix.ResumeLayout(False)
        Me.tabIncome.ResumeLayout(False)
        CType(Me.dgvIncome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabExpFix.ResumeLayout(False)
        CType(Me.dgvExpFix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnContextHeader.ResumeLayout(False)
        Me.cmnContextIncExpFix.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabIncExpFix As TabControl
    Friend WithEvents tabIncome As TabPage
    Friend WithEvents tabExpFix As TabPage
    Friend WithEvents btnOK As Button
    Friend WithEvents dgvIncome As DataGridView
    Friend WithEvents dgvExpFix As DataGridView
    Friend WithEvents btnDelExpFix As Button
    Friend WithEvents btnEditExpFix As Button
    Friend WithEvents btnEditIncome As Button
    Friend WithEvents btnDelIncome As Button
    Friend WithEvents cmnContextHeader As ContextMenuStrip
    Friend WithEvents cmnResetColWidth As ToolStripMenuItem
    Friend WithEvents cmnContextIncExpFix As ContextMenuStrip
    Friend WithEvents cmnWeekly As ToolStripMenuItem
    Friend WithEvents cmnBiWeekly As ToolStripMenuItem
    Friend WithEvents cmnMonthly As ToolStripMenuItem
    Friend WithEvents cmnQuarterly As ToolStripMenuItem
    Friend WithEvents cmnSemiAnnual As ToolStripMenuItem
    Friend WithEvents cmnAnnual As ToolStripMenuItem
    Friend WithEvents cmnUserDefined As ToolStripMenuItem
    Friend WithEvents cmnRemove As ToolStripMenuItem
End Class
