Partial Class frmEvaluation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvaluation))
        Me.cmbShow = New System.Windows.Forms.ComboBox()
        Me.lblShow = New System.Windows.Forms.Label()
        Me.lblOvervInc = New System.Windows.Forms.Label()
        Me.lblOvervIncValue = New System.Windows.Forms.Label()
        Me.lblOvervIncCurr = New System.Windows.Forms.Label()
        Me.lblOvervExpFix = New System.Windows.Forms.Label()
        Me.lblOvervExpFixCurr = New System.Windows.Forms.Label()
        Me.lblOvervExpFixValue = New System.Windows.Forms.Label()
        Me.lblOvervExpVar = New System.Windows.Forms.Label()
        Me.lblOvervExpVarCurr = New System.Windows.Forms.Label()
        Me.lblOvervExpVarValue = New System.Windows.Forms.Label()
        Me.lblOvervLine = New System.Windows.Forms.Label()
        Me.lblOvervProfit = New System.Windows.Forms.Label()
        Me.lblOvervProfitCurr = New System.Windows.Forms.Label()
        Me.lblOvervProfitValue = New System.Windows.Forms.Label()
        Me.dgvDistribution = New System.Windows.Forms.DataGridView()
        Me.grpOverv = New System.Windows.Forms.GroupBox()
        Me.rdbOvervMonthly = New System.Windows.Forms.RadioButton()
        Me.rdbOvervTotal = New System.Windows.Forms.RadioButton()
        Me.grpDistr = New System.Windows.Forms.GroupBox()
        Me.rdbDistrExpAll = New System.Windows.Forms.RadioButton()
        Me.rdbDistrExpVar = New System.Windows.Forms.RadioButton()
        Me.rdbDistrExpFix = New System.Windows.Forms.RadioButton()
        Me.rdbDistrIncome = New System.Windows.Forms.RadioButton()
        Me.lblShowValue = New System.Windows.Forms.Label()
        Me.stsStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cdlEval = New System.Windows.Forms.ColorDialog()
        Me.cmnLegend = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnShowSubCateg = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnChangeColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnResetColors = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnDeselectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.prdEvalChart = New System.Drawing.Printing.PrintDocument()
        Me.pdlEvalChart = New System.Windows.Forms.PrintDialog()
        Me.btnDistrSelect = New System.Windows.Forms.Button()
        Me.picEval = New System.Windows.Forms.PictureBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.btnDevelopment = New System.Windows.Forms.Button()
        Me.btnExpenses = New System.Windows.Forms.Button()
        Me.btnOverview = New System.Windows.Forms.Button()
        CType(Me.dgvDistribution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOverv.SuspendLayout()
        Me.grpDistr.SuspendLayout()
        Me.stsStatus.SuspendLayout()
        Me.cmnLegend.SuspendLayout()
        CType(Me.picEval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbShow
        '
        Me.cmbShow.FormattingEnabled = True
        Me.cmbShow.Location = New System.Drawing.Point(705, 26)
        Me.cmbShow.Name = "cmbShow"
        Me.cmbShow.Size = New System.Drawing.Size(170, 21)
        Me.cmbShow.TabIndex = 7
        '
        'lblShow
        '
        Me.lblShow.AutoSize = True
        Me.lblShow.Location = New System.Drawing.Point(641, 29)
        Me.lblShow.Name = "lblShow"
        Me.lblShow.Size = New System.Drawing.Size(44, 13)
        Me.lblShow.TabIndex = 8
        Me.lblShow.Text = "...show:"
        Me.lblShow.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOvervInc
        '
        Me.lblOvervInc.AutoSize = True
        Me.lblOvervInc.Location = New System.Drawing.Point(13, 86)
        Me.lblOvervInc.Name = "lblOvervInc"
        Me.lblOvervInc.Size = New System.Drawing.Size(42, 13)
        Me.lblOvervInc.TabIndex = 10
        Me.lblOvervInc.Text = "Income"
        Me.lblOvervInc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervIncValue
        '
        Me.lblOvervIncValue.Location = New System.Drawing.Point(115, 83)
        Me.lblOvervIncValue.Name = "lblOvervIncValue"
        Me.lblOvervIncValue.Size = New System.Drawing.Size(85, 19)
        Me.lblOvervIncValue.TabIndex = 11
        Me.lblOvervIncValue.Text = "0.00"
        Me.lblOvervIncValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOvervIncCurr
        '
        Me.lblOvervIncCurr.AutoSize = True
        Me.lblOvervIncCurr.Location = New System.Drawing.Point(206, 86)
        Me.lblOvervIncCurr.Name = "lblOvervIncCurr"
        Me.lblOvervIncCurr.Size = New System.Drawing.Size(29, 13)
        Me.lblOvervIncCurr.TabIndex = 10
        Me.lblOvervIncCurr.Text = "CAD"
        Me.lblOvervIncCurr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervExpFix
        '
        Me.lblOvervExpFix.AutoSize = True
        Me.lblOvervExpFix.Location = New System.Drawing.Point(13, 119)
        Me.lblOvervExpFix.Name = "lblOvervExpFix"
        Me.lblOvervExpFix.Size = New System.Drawing.Size(81, 13)
        Me.lblOvervExpFix.TabIndex = 10
        Me.lblOvervExpFix.Text = "Fixed Expenses"
        Me.lblOvervExpFix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervExpFixCurr
        '
        Me.lblOvervExpFixCurr.AutoSize = True
        Me.lblOvervExpFixCurr.Location = New System.Drawing.Point(206, 119)
        Me.lblOvervExpFixCurr.Name = "lblOvervExpFixCurr"
        Me.lblOvervExpFixCurr.Size = New System.Drawing.Size(29, 13)
        Me.lblOvervExpFixCurr.TabIndex = 10
        Me.lblOvervExpFixCurr.Text = "CAD"
        Me.lblOvervExpFixCurr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervExpFixValue
        '
        Me.lblOvervExpFixValue.Location = New System.Drawing.Point(115, 116)
        Me.lblOvervExpFixValue.Name = "lblOvervExpFixValue"
        Me.lblOvervExpFixValue.Size = New System.Drawing.Size(85, 19)
        Me.lblOvervExpFixValue.TabIndex = 11
        Me.lblOvervExpFixValue.Text = "0.00"
        Me.lblOvervExpFixValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOvervExpVar
        '
        Me.lblOvervExpVar.AutoSize = True
        Me.lblOvervExpVar.Location = New System.Drawing.Point(13, 152)
        Me.lblOvervExpVar.Name = "lblOvervExpVar"
        Me.lblOvervExpVar.Size = New System.Drawing.Size(94, 13)
        Me.lblOvervExpVar.TabIndex = 10
        Me.lblOvervExpVar.Text = "Variable Expenses"
        Me.lblOvervExpVar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervExpVarCurr
        '
        Me.lblOvervExpVarCurr.AutoSize = True
        Me.lblOvervExpVarCurr.Location = New System.Drawing.Point(206, 152)
        Me.lblOvervExpVarCurr.Name = "lblOvervExpVarCurr"
        Me.lblOvervExpVarCurr.Size = New System.Drawing.Size(29, 13)
        Me.lblOvervExpVarCurr.TabIndex = 10
        Me.lblOvervExpVarCurr.Text = "CAD"
        Me.lblOvervExpVarCurr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervExpVarValue
        '
        Me.lblOvervExpVarValue.Location = New System.Drawing.Point(115, 149)
        Me.lblOvervExpVarValue.Name = "lblOvervExpVarValue"
        Me.lblOvervExpVarValue.Size = New System.Drawing.Size(85, 19)
        Me.lblOvervExpVarValue.TabIndex = 11
        Me.lblOvervExpVarValue.Text = "0.00"
        Me.lblOvervExpVarValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOvervLine
        '
        Me.lblOvervLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOvervLine.Location = New System.Drawing.Point(12, 180)
        Me.lblOvervLine.Name = "lblOvervLine"
        Me.lblOvervLine.Size = New System.Drawing.Size(230, 1)
        Me.lblOvervLine.TabIndex = 12
        '
        'lblOvervProfit
        '
        Me.lblOvervProfit.AutoSize = True
        Me.lblOvervProfit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOvervProfit.Location = New System.Drawing.Point(13, 197)
        Me.lblOvervProfit.Name = "lblOvervProfit"
        Me.lblOvervProfit.Size = New System.Drawing.Size(77, 13)
        Me.lblOvervProfit.TabIndex = 10
        Me.lblOvervProfit.Text = "Profit / Loss"
        Me.lblOvervProfit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervProfitCurr
        '
        Me.lblOvervProfitCurr.AutoSize = True
        Me.lblOvervProfitCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOvervProfitCurr.Location = New System.Drawing.Point(206, 197)
        Me.lblOvervProfitCurr.Name = "lblOvervProfitCurr"
        Me.lblOvervProfitCurr.Size = New System.Drawing.Size(32, 13)
        Me.lblOvervProfitCurr.TabIndex = 10
        Me.lblOvervProfitCurr.Text = "CAD"
        Me.lblOvervProfitCurr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervProfitValue
        '
        Me.lblOvervProfitValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOvervProfitValue.Location = New System.Drawing.Point(115, 194)
        Me.lblOvervProfitValue.Name = "lblOvervProfitValue"
        Me.lblOvervProfitValue.Size = New System.Drawing.Size(85, 19)
        Me.lblOvervProfitValue.TabIndex = 11
        Me.lblOvervProfitValue.Text = "0.00"
        Me.lblOvervProfitValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgvDistribution
        '
        Me.dgvDistribution.AllowUserToAddRows = False
        Me.dgvDistribution.AllowUserToResizeRows = False
        Me.dgvDistribution.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvDistribution.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvDistribution.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDistribution.ColumnHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDistribution.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDistribution.Location = New System.Drawing.Point(12, 463)
        Me.dgvDistribution.MultiSelect = False
        Me.dgvDistribution.Name = "dgvDistribution"
        Me.dgvDistribution.RowHeadersVisible = False
        Me.dgvDistribution.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvDistribution.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDistribution.Size = New System.Drawing.Size(230, 222)
        Me.dgvDistribution.TabIndex = 14
        '
        'grpOverv
        '
        Me.grpOverv.Controls.Add(Me.rdbOvervMonthly)
        Me.grpOverv.Controls.Add(Me.rdbOvervTotal)
        Me.grpOverv.Location = New System.Drawing.Point(12, 229)
        Me.grpOverv.Name = "grpOverv"
        Me.grpOverv.Size = New System.Drawing.Size(230, 80)
        Me.grpOverv.TabIndex = 16
        Me.grpOverv.TabStop = False
        '
        'rdbOvervMonthly
        '
        Me.rdbOvervMonthly.AutoSize = True
        Me.rdbOvervMonthly.Location = New System.Drawing.Point(12, 49)
        Me.rdbOvervMonthly.Name = "rdbOvervMonthly"
        Me.rdbOvervMonthly.Size = New System.Drawing.Size(119, 17)
        Me.rdbOvervMonthly.TabIndex = 14
        Me.rdbOvervMonthly.TabStop = True
        Me.rdbOvervMonthly.Text = "Monthly Overview..."
        Me.rdbOvervMonthly.UseVisualStyleBackColor = True
        '
        'rdbOvervTotal
        '
        Me.rdbOvervTotal.AutoSize = True
        Me.rdbOvervTotal.Location = New System.Drawing.Point(12, 19)
        Me.rdbOvervTotal.Name = "rdbOvervTotal"
        Me.rdbOvervTotal.Size = New System.Drawing.Size(97, 17)
        Me.rdbOvervTotal.TabIndex = 15
        Me.rdbOvervTotal.TabStop = True
        Me.rdbOvervTotal.Text = "Total Overview"
        Me.rdbOvervTotal.UseVisualStyleBackColor = True
        '
        'grpDistr
        '
        Me.grpDistr.Controls.Add(Me.btnDistrSelect)
        Me.grpDistr.Controls.Add(Me.rdbDistrExpAll)
        Me.grpDistr.Controls.Add(Me.rdbDistrExpVar)
        Me.grpDistr.Controls.Add(Me.rdbDistrExpFix)
        Me.grpDistr.Controls.Add(Me.rdbDistrIncome)
        Me.grpDistr.Location = New System.Drawing.Point(12, 319)
        Me.grpDistr.Name = "grpDistr"
        Me.grpDistr.Size = New System.Drawing.Size(230, 127)
        Me.grpDistr.TabIndex = 17
        Me.grpDistr.TabStop = False
        '
        'rdbDistrExpAll
        '
        Me.rdbDistrExpAll.AutoSize = True
        Me.rdbDistrExpAll.Location = New System.Drawing.Point(12, 102)
        Me.rdbDistrExpAll.Name = "rdbDistrExpAll"
        Me.rdbDistrExpAll.Size = New System.Drawing.Size(85, 17)
        Me.rdbDistrExpAll.TabIndex = 16
        Me.rdbDistrExpAll.TabStop = True
        Me.rdbDistrExpAll.Text = "All Expenses"
        Me.rdbDistrExpAll.UseVisualStyleBackColor = True
        '
        'rdbDistrExpVar
        '
        Me.rdbDistrExpVar.AutoSize = True
        Me.rdbDistrExpVar.Location = New System.Drawing.Point(12, 74)
        Me.rdbDistrExpVar.Name = "rdbDistrExpVar"
        Me.rdbDistrExpVar.Size = New System.Drawing.Size(112, 17)
        Me.rdbDistrExpVar.TabIndex = 17
        Me.rdbDistrExpVar.TabStop = True
        Me.rdbDistrExpVar.Text = "Variable Expenses"
        Me.rdbDistrExpVar.UseVisualStyleBackColor = True
        '
        'rdbDistrExpFix
        '
        Me.rdbDistrExpFix.AutoSize = True
        Me.rdbDistrExpFix.Location = New System.Drawing.Point(12, 46)
        Me.rdbDistrExpFix.Name = "rdbDistrExpFix"
        Me.rdbDistrExpFix.Size = New System.Drawing.Size(99, 17)
        Me.rdbDistrExpFix.TabIndex = 18
        Me.rdbDistrExpFix.TabStop = True
        Me.rdbDistrExpFix.Text = "Fixed Expenses"
        Me.rdbDistrExpFix.UseVisualStyleBackColor = True
        '
        'rdbDistrIncome
        '
        Me.rdbDistrIncome.AutoSize = True
        Me.rdbDistrIncome.Location = New System.Drawing.Point(12, 18)
        Me.rdbDistrIncome.Name = "rdbDistrIncome"
        Me.rdbDistrIncome.Size = New System.Drawing.Size(60, 17)
        Me.rdbDistrIncome.TabIndex = 19
        Me.rdbDistrIncome.TabStop = True
        Me.rdbDistrIncome.Text = "Income"
        Me.rdbDistrIncome.UseVisualStyleBackColor = True
        '
        'lblShowValue
        '
        Me.lblShowValue.AutoSize = True
        Me.lblShowValue.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblShowValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShowValue.Location = New System.Drawing.Point(281, 550)
        Me.lblShowValue.Margin = New System.Windows.Forms.Padding(5)
        Me.lblShowValue.Name = "lblShowValue"
        Me.lblShowValue.Padding = New System.Windows.Forms.Padding(5)
        Me.lblShowValue.UseCompatibleTextRendering = True
        Me.lblShowValue.Size = New System.Drawing.Size(46, 25)
        Me.lblShowValue.TabIndex = 18
        Me.lblShowValue.Text = "Value"
        '
        'stsStatus
        '
        Me.stsStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus})
        Me.stsStatus.Location = New System.Drawing.Point(0, 692)
        Me.stsStatus.Name = "stsStatus"
        Me.stsStatus.Size = New System.Drawing.Size(1059, 22)
        Me.stsStatus.TabIndex = 19
        '
        'tslStatus
        '
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(0, 17)
        '
        'cmnLegend
        '
        Me.cmnLegend.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnShowSubCateg, Me.cmnChangeColor, Me.cmnResetColors, Me.cmnSelectAll, Me.cmnDeselectAll})
        Me.cmnLegend.Name = "cmnLegend"
        Me.cmnLegend.ShowImageMargin = False
        Me.cmnLegend.Size = New System.Drawing.Size(159, 114)
        '
        'cmnShowSubCateg
        '
        Me.cmnShowSubCateg.Name = "cmnShowSubCateg"
        Me.cmnShowSubCateg.Size = New System.Drawing.Size(158, 22)
        Me.cmnShowSubCateg.Text = "Show sub category..."
        '
        'cmnChangeColor
        '
        Me.cmnChangeColor.Name = "cmnChangeColor"
        Me.cmnChangeColor.Size = New System.Drawing.Size(158, 22)
        Me.cmnChangeColor.Text = "Change color..."
        '
        'cmnResetColors
        '
        Me.cmnResetColors.Name = "cmnResetColors"
        Me.cmnResetColors.Size = New System.Drawing.Size(158, 22)
        Me.cmnResetColors.Text = "Reset all colors..."
        '
        'cmnSelectAll
        '
        Me.cmnSelectAll.Name = "cmnSelectAll"
        Me.cmnSelectAll.Size = New System.Drawing.Size(158, 22)
        Me.cmnSelectAll.Text = "Select all..."
        '
        'cmnDeselectAll
        '
        Me.cmnDeselectAll.Name = "cmnDeselectAll"
        Me.cmnDeselectAll.Size = New System.Drawing.Size(158, 22)
        Me.cmnDeselectAll.Text = "Deselect all..."
        '
        'pdlEvalChart
        '
        Me.pdlEvalChart.UseEXDialog = True
        '
        'btnDistrSelect
        '
        Me.btnDistrSelect.BackgroundImage = My.Resources.Resources.select_all
        Me.btnDistrSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDistrSelect.Location = New System.Drawing.Point(193, 89)
        Me.btnDistrSelect.Name = "btnDistrSelect"
        Me.btnDistrSelect.Size = New System.Drawing.Size(30, 30)
        Me.btnDistrSelect.TabIndex = 20
        Me.btnDistrSelect.UseVisualStyleBackColor = True
        '
        'picEval
        '
        Me.picEval.Location = New System.Drawing.Point(255, 73)
        Me.picEval.Name = "picEval"
        Me.picEval.Size = New System.Drawing.Size(792, 612)
        Me.picEval.TabIndex = 9
        Me.picEval.TabStop = False
        '
        'btnHelp
        '
        Me.btnHelp.BackgroundImage = My.Resources.Resources.help
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.Location = New System.Drawing.Point(1007, 15)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.BackgroundImage = My.Resources.Resources.print
        Me.btnPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrint.Location = New System.Drawing.Point(893, 15)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(40, 40)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnOptions
        '
        Me.btnOptions.BackgroundImage = My.Resources.Resources.options
        Me.btnOptions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOptions.Location = New System.Drawing.Point(951, 15)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(40, 40)
        Me.btnOptions.TabIndex = 4
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'btnDevelopment
        '
        Me.btnDevelopment.BackgroundImage = My.Resources.Resources.line_chart
        Me.btnDevelopment.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDevelopment.Location = New System.Drawing.Point(125, 15)
        Me.btnDevelopment.Name = "btnDevelopment"
        Me.btnDevelopment.Size = New System.Drawing.Size(40, 40)
        Me.btnDevelopment.TabIndex = 2
        Me.btnDevelopment.UseVisualStyleBackColor = True
        '
        'btnExpenses
        '
        Me.btnExpenses.BackgroundImage = My.Resources.Resources.pie_chart
        Me.btnExpenses.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExpenses.Location = New System.Drawing.Point(70, 15)
        Me.btnExpenses.Name = "btnExpenses"
        Me.btnExpenses.Size = New System.Drawing.Size(40, 40)
        Me.btnExpenses.TabIndex = 1
        Me.btnExpenses.UseVisualStyleBackColor = True
        '
        'btnOverview
        '
        Me.btnOverview.BackgroundImage = My.Resources.Resources.column_chart
        Me.btnOverview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOverview.Location = New System.Drawing.Point(15, 15)
        Me.btnOverview.Name = "btnOverview"
        Me.btnOverview.Size = New System.Drawing.Size(40, 40)
        Me.btnOverview.TabIndex = 0
        Me.btnOverview.UseVisualStyleBackColor = True
        '
        'frmEvaluation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1059, 714)
        Me.Controls.Add(Me.stsStatus)
        Me.Controls.Add(Me.lblShowValue)
        Me.Controls.Add(Me.grpDistr)
        Me.Controls.Add(Me.grpOverv)
        Me.Controls.Add(Me.dgvDistribution)
        Me.Controls.Add(Me.lblOvervLine)
        Me.Controls.Add(Me.lblOvervProfitValue)
        Me.Controls.Add(Me.lblOvervProfitCurr)
        Me.Controls.Add(Me.lblOvervExpVarValue)
        Me.Controls.Add(Me.lblOvervExpVarCurr)
        Me.Controls.Add(Me.lblOvervExpFixValue)
        Me.Controls.Add(Me.lblOvervProfit)
        Me.Controls.Add(Me.lblOvervExpFixCurr)
        Me.Controls.Add(Me.lblOvervExpVar)
        Me.Controls.Add(Me.lblOvervIncValue)
        Me.Controls.Add(Me.lblOvervExpFix)
        Me.Controls.Add(Me.lblOvervIncCurr)
        Me.Controls.Add(Me.lblOvervInc)
        Me.Controls.Add(Me.picEval)
        Me.Controls.Add(Me.lblShow)
        Me.Controls.Add(Me.cmbShow)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnOptions)
        Me.Controls.Add(Me.btnDevelopment)
        Me.Controls.Add(Me.btnExpenses)
        Me.Controls.Add(Me.btnOverview)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(810, 505)
        Me.Name = "frmEvaluation"
        Me.Text = "Evaluation..."
        CType(Me.dgvDistribution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOverv.ResumeLayout(False)
        Me.grpOverv.PerformLayout()
        Me.grpDistr.ResumeLayout(False)
        Me.grpDistr.PerformLayout()
        Me.stsStatus.ResumeLayout(False)
        Me.stsStatus.PerformLayout()
        Me.cmnLegend.ResumeLayout(False)
        CType(Me.picEval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOverview As Button
    Friend WithEvents btnExpenses As Button
    Friend WithEvents btnDevelopment As Button
    Friend WithEvents btnOptions As Button
    Friend WithEvents btnPrint As Button
    Friend WithEvents btnHelp As Button
    Friend WithEvents cmbShow As ComboBox
    Friend WithEvents lblShow As Label
End Class
