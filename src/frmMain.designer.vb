Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tabMenuMain = New System.Windows.Forms.TabControl()
        Me.tabMenuHome = New System.Windows.Forms.TabPage()
        Me.btnFullVersion = New System.Windows.Forms.Button()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.btnSearchNext = New System.Windows.Forms.Button()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.tabMenuEval = New System.Windows.Forms.TabPage()
        Me.btnDevelopment = New System.Windows.Forms.Button()
        Me.btnExpenses = New System.Windows.Forms.Button()
        Me.btnOverView = New System.Windows.Forms.Button()
        Me.tabMenuTools = New System.Windows.Forms.TabPage()
        Me.btnCurrCalc = New System.Windows.Forms.Button()
        Me.btnCalc = New System.Windows.Forms.Button()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.tabMenuHelp = New System.Windows.Forms.TabPage()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.lblShow = New System.Windows.Forms.Label()
        Me.cmbShow = New System.Windows.Forms.ComboBox()
        Me.tabTableMain = New System.Windows.Forms.TabControl()
        Me.tabIncome = New System.Windows.Forms.TabPage()
        Me.btnIncEdit = New System.Windows.Forms.Button()
        Me.btnIncDelete = New System.Windows.Forms.Button()
        Me.lblTabIncTotal = New System.Windows.Forms.Label()
        Me.lblTabIncAmount = New System.Windows.Forms.Label()
        Me.lblTabIncCurr = New System.Windows.Forms.Label()
        Me.lblTabIncSummary = New System.Windows.Forms.Label()
        Me.dgvIncome = New System.Windows.Forms.DataGridView()
        Me.tabExpFix = New System.Windows.Forms.TabPage()
        Me.btnExpFixDelete = New System.Windows.Forms.Button()
        Me.btnExpFixEdit = New System.Windows.Forms.Button()
        Me.lblTabExpFixTotal = New System.Windows.Forms.Label()
        Me.lblTabExpFixAmount = New System.Windows.Forms.Label()
        Me.lblTabExpFixCurr = New System.Windows.Forms.Label()
        Me.lblTabExpFixSummary = New System.Windows.Forms.Label()
        Me.dgvExpFix = New System.Windows.Forms.DataGridView()
        Me.tabExpVar = New System.Windows.Forms.TabPage()
        Me.btnExpVarDelete = New System.Windows.Forms.Button()
        Me.btnExpVarEdit = New System.Windows.Forms.Button()
        Me.lblTabExpVarTotal = New System.Windows.Forms.Label()
        Me.lblTabExpVarAmount = New System.Windows.Forms.Label()
        Me.lblTabExpVarCurr = New System.Windows.Forms.Label()
        Me.lblTabExpVarSummary = New System.Windows.Forms.Label()
        Me.dgvExpVar = New System.Windows.Forms.DataGridView()
        Me.tabRewPoints = New System.Windows.Forms.TabPage()
        Me.btnRewUpdate = New System.Windows.Forms.Button()
        Me.txtRewBalance = New System.Windows.Forms.TextBox()
        Me.lblRewBalance = New System.Windows.Forms.Label()
        Me.dgvRewPoints = New System.Windows.Forms.DataGridView()
        Me.grpNewItem = New System.Windows.Forms.GroupBox()
        Me.txtNewItemRemarks = New System.Windows.Forms.TextBox()
        Me.lblNewItemCurr = New System.Windows.Forms.Label()
        Me.txtNewItemAmount = New System.Windows.Forms.TextBox()
        Me.cmbSubCategory = New System.Windows.Forms.ComboBox()
        Me.cmbCategory = New System.Windows.Forms.ComboBox()
        Me.btnAddIncExp = New System.Windows.Forms.Button()
        Me.rdbExpVar = New System.Windows.Forms.RadioButton()
        Me.rdbExpFix = New System.Windows.Forms.RadioButton()
        Me.rdbIncome = New System.Windows.Forms.RadioButton()
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.lblSumProfit = New System.Windows.Forms.Label()
        Me.lblSumProfitCurr = New System.Windows.Forms.Label()
        Me.lblSumExpCurr = New System.Windows.Forms.Label()
        Me.lblSumIncCurr = New System.Windows.Forms.Label()
        Me.lblSumProfitAmount = New System.Windows.Forms.Label()
        Me.lblSumExpAmount = New System.Windows.Forms.Label()
        Me.lblSumIncAmount = New System.Windows.Forms.Label()
        Me.lblSumExpenses = New System.Windows.Forms.Label()
        Me.lblSumIncome = New System.Windows.Forms.Label()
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
        Me.cmnNotCarryOver = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabMenuMain.SuspendLayout()
        Me.tabMenuHome.SuspendLayout()
        Me.tabMenuEval.SuspendLayout()
        Me.tabMenuTools.SuspendLayout()
        Me.tabMenuHelp.SuspendLayout()
        Me.tabTableMain.SuspendLayout()
        Me.tabIncome.SuspendLayout()
        CType(Me.dgvIncome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabExpFix.SuspendLayout()
        CType(Me.dgvExpFix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabExpVar.SuspendLayout()
        CType(Me.dgvExpVar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRewPoints.SuspendLayout()
        CType(Me.dgvRewPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNewItem.SuspendLayout()
        Me.grpSummary.SuspendLayout()
        Me.cmnContextHeader.SuspendLayout()
        Me.cmnContextIncExpFix.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMenuMain
        '
        Me.tabMenuMain.Controls.Add(Me.tabMenuHome)
        Me.tabMenuMain.Controls.Add(Me.tabMenuEval)
        Me.tabMenuMain.Controls.Add(Me.tabMenuTools)
        Me.tabMenuMain.Controls.Add(Me.tabMenuHelp)
        Me.tabMenuMain.Location = New System.Drawing.Point(12, 12)
        Me.tabMenuMain.Name = "tabMenuMain"
        Me.tabMenuMain.Padding = New System.Drawing.Point(10, 10)
        Me.tabMenuMain.SelectedIndex = 0
        Me.tabMenuMain.Size = New System.Drawing.Size(1065, 106)
        Me.tabMenuMain.TabIndex = 0
        Me.tabMenuMain.TabStop = False
        '
        'tabMenuHome
        '
        Me.tabMenuHome.Controls.Add(Me.btnFullVersion)
        Me.tabMenuHome.Controls.Add(Me.btnRegister)
        Me.tabMenuHome.Controls.Add(Me.btnSearchNext)
        Me.tabMenuHome.Controls.Add(Me.txtSearch)
        Me.tabMenuHome.Controls.Add(Me.btnImport)
        Me.tabMenuHome.Controls.Add(Me.btnExport)
        Me.tabMenuHome.Controls.Add(Me.btnPrint)
        Me.tabMenuHome.Location = New System.Drawing.Point(4, 36)
        Me.tabMenuHome.Name = "tabMenuHome"
        Me.tabMenuHome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMenuHome.Size = New System.Drawing.Size(1057, 66)
        Me.tabMenuHome.TabIndex = 0
        Me.tabMenuHome.Text = "Home"
        Me.tabMenuHome.UseVisualStyleBackColor = True
        '
        'btnFullVersion
        '
        Me.btnFullVersion.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnFullVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFullVersion.Location = New System.Drawing.Point(235, 15)
        Me.btnFullVersion.Name = "btnFullVersion"
        Me.btnFullVersion.Size = New System.Drawing.Size(358, 40)
        Me.btnFullVersion.TabIndex = 7
        Me.btnFullVersion.Text = "Activate / Buy Full version"
        Me.btnFullVersion.UseVisualStyleBackColor = False
        '
        'btnRegister
        '
        Me.btnRegister.BackgroundImage = My.Resources.Resources.register
        Me.btnRegister.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRegister.Location = New System.Drawing.Point(180, 15)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(40, 40)
        Me.btnRegister.TabIndex = 6
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'btnSearchNext
        '
        Me.btnSearchNext.Location = New System.Drawing.Point(995, 26)
        Me.btnSearchNext.Name = "btnSearchNext"
        Me.btnSearchNext.Size = New System.Drawing.Size(56, 20)
        Me.btnSearchNext.TabIndex = 5
        Me.btnSearchNext.Text = "next"
        Me.btnSearchNext.UseVisualStyleBackColor = True
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(846, 26)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(143, 20)
        Me.txtSearch.TabIndex = 4
        '
        'btnImport
        '
        Me.btnImport.BackgroundImage = My.Resources.Resources.import
        Me.btnImport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnImport.Location = New System.Drawing.Point(125, 15)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(40, 40)
        Me.btnImport.TabIndex = 3
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.BackgroundImage = My.Resources.Resources.export
        Me.btnExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExport.Location = New System.Drawing.Point(70, 15)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(40, 40)
        Me.btnExport.TabIndex = 2
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.Transparent
        Me.btnPrint.BackgroundImage = My.Resources.Resources.print
        Me.btnPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrint.FlatAppearance.BorderSize = 0
        Me.btnPrint.Location = New System.Drawing.Point(15, 15)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(40, 40)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.TabStop = False
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'tabMenuEval
        '
        Me.tabMenuEval.Controls.Add(Me.btnDevelopment)
        Me.tabMenuEval.Controls.Add(Me.btnExpenses)
        Me.tabMenuEval.Controls.Add(Me.btnOverView)
        Me.tabMenuEval.Location = New System.Drawing.Point(4, 36)
        Me.tabMenuEval.Name = "tabMenuEval"
        Me.tabMenuEval.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMenuEval.Size = New System.Drawing.Size(1057, 66)
        Me.tabMenuEval.TabIndex = 1
        Me.tabMenuEval.Text = "Evaluation"
        Me.tabMenuEval.UseVisualStyleBackColor = True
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
        'btnOverView
        '
        Me.btnOverView.BackgroundImage = My.Resources.Resources.column_chart
        Me.btnOverView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOverView.Location = New System.Drawing.Point(15, 15)
        Me.btnOverView.Name = "btnOverView"
        Me.btnOverView.Size = New System.Drawing.Size(40, 40)
        Me.btnOverView.TabIndex = 0
        Me.btnOverView.TabStop = False
        Me.btnOverView.UseVisualStyleBackColor = True
        '
        'tabMenuTools
        '
        Me.tabMenuTools.Controls.Add(Me.btnCurrCalc)
        Me.tabMenuTools.Controls.Add(Me.btnCalc)
        Me.tabMenuTools.Controls.Add(Me.btnOptions)
        Me.tabMenuTools.Location = New System.Drawing.Point(4, 36)
        Me.tabMenuTools.Name = "tabMenuTools"
        Me.tabMenuTools.Size = New System.Drawing.Size(1057, 66)
        Me.tabMenuTools.TabIndex = 2
        Me.tabMenuTools.Text = "Tools"
        Me.tabMenuTools.UseVisualStyleBackColor = True
        '
        'btnCurrCalc
        '
        Me.btnCurrCalc.BackgroundImage = My.Resources.Resources.curr_calc
        Me.btnCurrCalc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCurrCalc.Location = New System.Drawing.Point(125, 15)
        Me.btnCurrCalc.Name = "btnCurrCalc"
        Me.btnCurrCalc.Size = New System.Drawing.Size(40, 40)
        Me.btnCurrCalc.TabIndex = 2
        Me.btnCurrCalc.UseVisualStyleBackColor = True
        '
        'btnCalc
        '
        Me.btnCalc.BackgroundImage = My.Resources.Resources.calculator
        Me.btnCalc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCalc.Location = New System.Drawing.Point(70, 15)
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(40, 40)
        Me.btnCalc.TabIndex = 1
        Me.btnCalc.UseVisualStyleBackColor = True
        '
        'btnOptions
        '
        Me.btnOptions.BackgroundImage = My.Resources.Resources.options
        Me.btnOptions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOptions.Location = New System.Drawing.Point(15, 15)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(40, 40)
        Me.btnOptions.TabIndex = 0
        Me.btnOptions.TabStop = False
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'tabMenuHelp
        '
        Me.tabMenuHelp.Controls.Add(Me.btnHelp)
        Me.tabMenuHelp.Controls.Add(Me.btnInfo)
        Me.tabMenuHelp.Location = New System.Drawing.Point(4, 36)
        Me.tabMenuHelp.Name = "tabMenuHelp"
        Me.tabMenuHelp.Size = New System.Drawing.Size(1057, 66)
        Me.tabMenuHelp.TabIndex = 3
        Me.tabMenuHelp.Text = "?"
        Me.tabMenuHelp.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.BackgroundImage = My.Resources.Resources.help
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.Location = New System.Drawing.Point(15, 15)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 1
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnInfo
        '
        Me.btnInfo.BackgroundImage = My.Resources.Resources.exclamation
        Me.btnInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnInfo.Location = New System.Drawing.Point(1011, 15)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(40, 40)
        Me.btnInfo.TabIndex = 0
        Me.btnInfo.UseVisualStyleBackColor = True
        '
        'dtpDate
        '
        Me.dtpDate.Location = New System.Drawing.Point(16, 135)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(248, 20)
        Me.dtpDate.TabIndex = 0
        '
        'lblShow
        '
        Me.lblShow.Location = New System.Drawing.Point(11, 174)
        Me.lblShow.Name = "lblShow"
        Me.lblShow.Size = New System.Drawing.Size(73, 18)
        Me.lblShow.TabIndex = 2
        Me.lblShow.Text = "...show:"
        Me.lblShow.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbShow
        '
        Me.cmbShow.FormattingEnabled = True
        Me.cmbShow.Location = New System.Drawing.Point(93, 171)
        Me.cmbShow.Name = "cmbShow"
        Me.cmbShow.Size = New System.Drawing.Size(171, 21)
        Me.cmbShow.TabIndex = 1
        '
        'tabTableMain
        '
        Me.tabTableMain.Controls.Add(Me.tabIncome)
        Me.tabTableMain.Controls.Add(Me.tabExpFix)
        Me.tabTableMain.Controls.Add(Me.tabExpVar)
        Me.tabTableMain.Controls.Add(Me.tabRewPoints)
        Me.tabTableMain.Location = New System.Drawing.Point(276, 135)
        Me.tabTableMain.Name = "tabTableMain"
        Me.tabTableMain.Padding = New System.Drawing.Point(10, 10)
        Me.tabTableMain.SelectedIndex = 0
        Me.tabTableMain.Size = New System.Drawing.Size(801, 417)
        Me.tabTableMain.TabIndex = 3
        '
        'tabIncome
        '
        Me.tabIncome.Controls.Add(Me.btnIncEdit)
        Me.tabIncome.Controls.Add(Me.btnIncDelete)
        Me.tabIncome.Controls.Add(Me.lblTabIncTotal)
        Me.tabIncome.Controls.Add(Me.lblTabIncAmount)
        Me.tabIncome.Controls.Add(Me.lblTabIncCurr)
        Me.tabIncome.Controls.Add(Me.lblTabIncSummary)
        Me.tabIncome.Controls.Add(Me.dgvIncome)
        Me.tabIncome.Location = New System.Drawing.Point(4, 36)
        Me.tabIncome.Name = "tabIncome"
        Me.tabIncome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIncome.Size = New System.Drawing.Size(793, 377)
        Me.tabIncome.TabIndex = 0
        Me.tabIncome.Text = "Income"
        Me.tabIncome.UseVisualStyleBackColor = True
        '
        'btnIncEdit
        '
        Me.btnIncEdit.BackgroundImage = My.Resources.Resources.edit
        Me.btnIncEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnIncEdit.Location = New System.Drawing.Point(6, 339)
        Me.btnIncEdit.Name = "btnIncEdit"
        Me.btnIncEdit.Size = New System.Drawing.Size(35, 35)
        Me.btnIncEdit.TabIndex = 6
        Me.btnIncEdit.UseVisualStyleBackColor = True
        '
        'btnIncDelete
        '
        Me.btnIncDelete.BackgroundImage = My.Resources.Resources.delete
        Me.btnIncDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnIncDelete.Location = New System.Drawing.Point(46, 339)
        Me.btnIncDelete.Name = "btnIncDelete"
        Me.btnIncDelete.Size = New System.Drawing.Size(35, 35)
        Me.btnIncDelete.TabIndex = 5
        Me.btnIncDelete.UseVisualStyleBackColor = True
        '
        'lblTabIncTotal
        '
        Me.lblTabIncTotal.Location = New System.Drawing.Point(618, 344)
        Me.lblTabIncTotal.Name = "lblTabIncTotal"
        Me.lblTabIncTotal.Size = New System.Drawing.Size(46, 20)
        Me.lblTabIncTotal.TabIndex = 4
        Me.lblTabIncTotal.Text = "Total:"
        Me.lblTabIncTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTabIncAmount
        '
        Me.lblTabIncAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTabIncAmount.Location = New System.Drawing.Point(665, 344)
        Me.lblTabIncAmount.Name = "lblTabIncAmount"
        Me.lblTabIncAmount.Size = New System.Drawing.Size(80, 20)
        Me.lblTabIncAmount.TabIndex = 3
        Me.lblTabIncAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTabIncCurr
        '
        Me.lblTabIncCurr.Location = New System.Drawing.Point(747, 344)
        Me.lblTabIncCurr.Name = "lblTabIncCurr"
        Me.lblTabIncCurr.Size = New System.Drawing.Size(40, 20)
        Me.lblTabIncCurr.TabIndex = 2
        Me.lblTabIncCurr.Text = "CAD"
        Me.lblTabIncCurr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTabIncSummary
        '
        Me.lblTabIncSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTabIncSummary.Location = New System.Drawing.Point(6, 315)
        Me.lblTabIncSummary.Name = "lblTabIncSummary"
        Me.lblTabIncSummary.Size = New System.Drawing.Size(781, 20)
        Me.lblTabIncSummary.TabIndex = 1
        Me.lblTabIncSummary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgvIncome
        '
        Me.dgvIncome.AllowUserToAddRows = False
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvIncome.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvIncome.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIncome.Location = New System.Drawing.Point(6, 6)
        Me.dgvIncome.Name = "dgvIncome"
        Me.dgvIncome.ReadOnly = True
        Me.dgvIncome.RowHeadersVisible = False
        Me.dgvIncome.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIncome.Size = New System.Drawing.Size(781, 306)
        Me.dgvIncome.TabIndex = 0
        Me.dgvIncome.TabStop = False
        '
        'tabExpFix
        '
        Me.tabExpFix.Controls.Add(Me.btnExpFixDelete)
        Me.tabExpFix.Controls.Add(Me.btnExpFixEdit)
        Me.tabExpFix.Controls.Add(Me.lblTabExpFixTotal)
        Me.tabExpFix.Controls.Add(Me.lblTabExpFixAmount)
        Me.tabExpFix.Controls.Add(Me.lblTabExpFixCurr)
        Me.tabExpFix.Controls.Add(Me.lblTabExpFixSummary)
        Me.tabExpFix.Controls.Add(Me.dgvExpFix)
        Me.tabExpFix.Location = New System.Drawing.Point(4, 36)
        Me.tabExpFix.Name = "tabExpFix"
        Me.tabExpFix.Padding = New System.Windows.Forms.Padding(3)
        Me.tabExpFix.Size = New System.Drawing.Size(793, 377)
        Me.tabExpFix.TabIndex = 1
        Me.tabExpFix.Text = "Fixed Expenses"
        Me.tabExpFix.UseVisualStyleBackColor = True
        '
        'btnExpFixDelete
        '
        Me.btnExpFixDelete.BackgroundImage = My.Resources.Resources.delete
        Me.btnExpFixDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExpFixDelete.Location = New System.Drawing.Point(46, 339)
        Me.btnExpFixDelete.Name = "btnExpFixDelete"
        Me.btnExpFixDelete.Size = New System.Drawing.Size(35, 35)
        Me.btnExpFixDelete.TabIndex = 6
        Me.btnExpFixDelete.UseVisualStyleBackColor = True
        '
        'btnExpFixEdit
        '
        Me.btnExpFixEdit.BackgroundImage = My.Resources.Resources.edit
        Me.btnExpFixEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExpFixEdit.Location = New System.Drawing.Point(6, 339)
        Me.btnExpFixEdit.Name = "btnExpFixEdit"
        Me.btnExpFixEdit.Size = New System.Drawing.Size(35, 35)
        Me.btnExpFixEdit.TabIndex = 5
        Me.btnExpFixEdit.UseVisualStyleBackColor = True
        '
        'lblTabExpFixTotal
        '
        Me.lblTabExpFixTotal.Location = New System.Drawing.Point(618, 344)
        Me.lblTabExpFixTotal.Name = "lblTabExpFixTotal"
        Me.lblTabExpFixTotal.Size = New System.Drawing.Size(46, 20)
        Me.lblTabExpFixTotal.TabIndex = 4
        Me.lblTabExpFixTotal.Text = "Total:"
        Me.lblTabExpFixTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTabExpFixAmount
        '
        Me.lblTabExpFixAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTabExpFixAmount.Location = New System.Drawing.Point(665, 344)
        Me.lblTabExpFixAmount.Name = "lblTabExpFixAmount"
        Me.lblTabExpFixAmount.Size = New System.Drawing.Size(80, 20)
        Me.lblTabExpFixAmount.TabIndex = 3
        Me.lblTabExpFixAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTabExpFixCurr
        '
        Me.lblTabExpFixCurr.Location = New System.Drawing.Point(747, 344)
        Me.lblTabExpFixCurr.Name = "lblTabExpFixCurr"
        Me.lblTabExpFixCurr.Size = New System.Drawing.Size(40, 20)
        Me.lblTabExpFixCurr.TabIndex = 2
        Me.lblTabExpFixCurr.Text = "CAD"
        Me.lblTabExpFixCurr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTabExpFixSummary
        '
        Me.lblTabExpFixSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTabExpFixSummary.Location = New System.Drawing.Point(6, 315)
        Me.lblTabExpFixSummary.Name = "lblTabExpFixSummary"
        Me.lblTabExpFixSummary.Size = New System.Drawing.Size(781, 20)
        Me.lblTabExpFixSummary.TabIndex = 1
        Me.lblTabExpFixSummary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgvExpFix
        '
        Me.dgvExpFix.AllowUserToAddRows = False
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvExpFix.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvExpFix.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExpFix.Location = New System.Drawing.Point(6, 6)
        Me.dgvExpFix.Name = "dgvExpFix"
        Me.dgvExpFix.ReadOnly = True
        Me.dgvExpFix.RowHeadersVisible = False
        Me.dgvExpFix.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvExpFix.Size = New System.Drawing.Size(781, 306)
        Me.dgvExpFix.TabIndex = 0
        Me.dgvExpFix.TabStop = False
        '
        'tabExpVar
        '
        Me.tabExpVar.Controls.Add(Me.btnExpVarDelete)
        Me.tabExpVar.Controls.Add(Me.btnExpVarEdit)
        Me.tabExpVar.Controls.Add(Me.lblTabExpVarTotal)
        Me.tabExpVar.Controls.Add(Me.lblTabExpVarAmount)
        Me.tabExpVar.Controls.Add(Me.lblTabExpVarCurr)
        Me.tabExpVar.Controls.Add(Me.lblTabExpVarSummary)
        Me.tabExpVar.Controls.Add(Me.dgvExpVar)
        Me.tabExpVar.Location = New System.Drawing.Point(4, 36)
        Me.tabExpVar.Name = "tabExpVar"
        Me.tabExpVar.Size = New System.Drawing.Size(793, 377)
        Me.tabExpVar.TabIndex = 2
        Me.tabExpVar.Text = "Variable Expenses"
        Me.tabExpVar.UseVisualStyleBackColor = True
        '
        'btnExpVarDelete
        '
        Me.btnExpVarDelete.BackgroundImage = My.Resources.Resources.delete
        Me.btnExpVarDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExpVarDelete.Location = New System.Drawing.Point(46, 339)
        Me.btnExpVarDelete.Name = "btnExpVarDelete"
        Me.btnExpVarDelete.Size = New System.Drawing.Size(35, 35)
        Me.btnExpVarDelete.TabIndex = 6
        Me.btnExpVarDelete.UseVisualStyleBackColor = True
        '
        'btnExpVarEdit
        '
        Me.btnExpVarEdit.BackgroundImage = My.Resources.Resources.edit
        Me.btnExpVarEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExpVarEdit.Location = New System.Drawing.Point(6, 339)
        Me.btnExpVarEdit.Name = "btnExpVarEdit"
        Me.btnExpVarEdit.Size = New System.Drawing.Size(35, 35)
        Me.btnExpVarEdit.TabIndex = 5
        Me.btnExpVarEdit.UseVisualStyleBackColor = True
        '
        'lblTabExpVarTotal
        '
        Me.lblTabExpVarTotal.Location = New System.Drawing.Point(618, 344)
        Me.lblTabExpVarTotal.Name = "lblTabExpVarTotal"
        Me.lblTabExpVarTotal.Size = New System.Drawing.Size(46, 20)
        Me.lblTabExpVarTotal.TabIndex = 4
        Me.lblTabExpVarTotal.Text = "Total:"
        Me.lblTabExpVarTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTabExpVarAmount
        '
        Me.lblTabExpVarAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTabExpVarAmount.Location = New System.Drawing.Point(665, 344)
        Me.lblTabExpVarAmount.Name = "lblTabExpVarAmount"
        Me.lblTabExpVarAmount.Size = New System.Drawing.Size(80, 20)
        Me.lblTabExpVarAmount.TabIndex = 3
        Me.lblTabExpVarAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTabExpVarCurr
        '
        Me.lblTabExpVarCurr.Location = New System.Drawing.Point(747, 344)
        Me.lblTabExpVarCurr.Name = "lblTabExpVarCurr"
        Me.lblTabExpVarCurr.Size = New System.Drawing.Size(40, 20)
        Me.lblTabExpVarCurr.TabIndex = 2
        Me.lblTabExpVarCurr.Text = "CAD"
        Me.lblTabExpVarCurr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTabExpVarSummary
        '
        Me.lblTabExpVarSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTabExpVarSummary.Location = New System.Drawing.Point(6, 315)
        Me.lblTabExpVarSummary.Name = "lblTabExpVarSummary"
        Me.lblTabExpVarSummary.Size = New System.Drawing.Size(784, 20)
        Me.lblTabExpVarSummary.TabIndex = 1
        Me.lblTabExpVarSummary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgvExpVar
        '
        Me.dgvExpVar.AllowUserToAddRows = False
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvExpVar.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvExpVar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExpVar.Location = New System.Drawing.Point(6, 6)
        Me.dgvExpVar.Name = "dgvExpVar"
        Me.dgvExpVar.ReadOnly = True
        Me.dgvExpVar.RowHeadersVisible = False
        Me.dgvExpVar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvExpVar.Size = New System.Drawing.Size(784, 306)
        Me.dgvExpVar.TabIndex = 0
        Me.dgvExpVar.TabStop = False
        '
        'tabRewPoints
        '
        Me.tabRewPoints.Controls.Add(Me.btnRewUpdate)
        Me.tabRewPoints.Controls.Add(Me.txtRewBalance)
        Me.tabRewPoints.Controls.Add(Me.lblRewBalance)
        Me.tabRewPoints.Controls.Add(Me.dgvRewPoints)
        Me.tabRewPoints.Location = New System.Drawing.Point(4, 36)
        Me.tabRewPoints.Name = "tabRewPoints"
        Me.tabRewPoints.Size = New System.Drawing.Size(793, 377)
        Me.tabRewPoints.TabIndex = 3
        Me.tabRewPoints.Text = "Reward Points"
        Me.tabRewPoints.UseVisualStyleBackColor = True
        '
        'btnRewUpdate
        '
        Me.btnRewUpdate.BackgroundImage = My.Resources.Resources.Update
        Me.btnRewUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRewUpdate.Location = New System.Drawing.Point(755, 336)
        Me.btnRewUpdate.Name = "btnRewUpdate"
        Me.btnRewUpdate.Size = New System.Drawing.Size(35, 35)
        Me.btnRewUpdate.TabIndex = 4
        Me.btnRewUpdate.UseVisualStyleBackColor = True
        '
        'txtRewBalance
        '
        Me.txtRewBalance.Location = New System.Drawing.Point(670, 344)
        Me.txtRewBalance.Name = "txtRewBalance"
        Me.txtRewBalance.Size = New System.Drawing.Size(79, 20)
        Me.txtRewBalance.TabIndex = 3
        Me.txtRewBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRewBalance
        '
        Me.lblRewBalance.Location = New System.Drawing.Point(544, 344)
        Me.lblRewBalance.Name = "lblRewBalance"
        Me.lblRewBalance.Size = New System.Drawing.Size(120, 20)
        Me.lblRewBalance.TabIndex = 1
        Me.lblRewBalance.Text = "Balance:"
        Me.lblRewBalance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgvRewPoints
        '
        Me.dgvRewPoints.AllowUserToAddRows = False
        Me.dgvRewPoints.AllowUserToDeleteRows = False
        Me.dgvRewPoints.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRewPoints.Location = New System.Drawing.Point(6, 6)
        Me.dgvRewPoints.MultiSelect = False
        Me.dgvRewPoints.Name = "dgvRewPoints"
        Me.dgvRewPoints.ReadOnly = True
        Me.dgvRewPoints.RowHeadersVisible = False
        Me.dgvRewPoints.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRewPoints.Size = New System.Drawing.Size(784, 324)
        Me.dgvRewPoints.TabIndex = 0
        '
        'grpNewItem
        '
        Me.grpNewItem.Controls.Add(Me.txtNewItemRemarks)
        Me.grpNewItem.Controls.Add(Me.lblNewItemCurr)
        Me.grpNewItem.Controls.Add(Me.txtNewItemAmount)
        Me.grpNewItem.Controls.Add(Me.cmbSubCategory)
        Me.grpNewItem.Controls.Add(Me.cmbCategory)
        Me.grpNewItem.Controls.Add(Me.btnAddIncExp)
        Me.grpNewItem.Controls.Add(Me.rdbExpVar)
        Me.grpNewItem.Controls.Add(Me.rdbExpFix)
        Me.grpNewItem.Controls.Add(Me.rdbIncome)
        Me.grpNewItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpNewItem.Location = New System.Drawing.Point(12, 215)
        Me.grpNewItem.Name = "grpNewItem"
        Me.grpNewItem.Size = New System.Drawing.Size(258, 239)
        Me.grpNewItem.TabIndex = 2
        Me.grpNewItem.TabStop = False
        Me.grpNewItem.Text = "Add new item..."
        '
        'txtNewItemRemarks
        '
        Me.txtNewItemRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewItemRemarks.Location = New System.Drawing.Point(132, 114)
        Me.txtNewItemRemarks.Multiline = True
        Me.txtNewItemRemarks.Name = "txtNewItemRemarks"
        Me.txtNewItemRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNewItemRemarks.Size = New System.Drawing.Size(120, 55)
        Me.txtNewItemRemarks.TabIndex = 7
        Me.txtNewItemRemarks.TabStop = False
        Me.txtNewItemRemarks.Text = "Remarks..."
        '
        'lblNewItemCurr
        '
        Me.lblNewItemCurr.AutoSize = True
        Me.lblNewItemCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewItemCurr.Location = New System.Drawing.Point(78, 204)
        Me.lblNewItemCurr.Name = "lblNewItemCurr"
        Me.lblNewItemCurr.Size = New System.Drawing.Size(32, 13)
        Me.lblNewItemCurr.TabIndex = 5
        Me.lblNewItemCurr.Text = "CAD"
        '
        'txtNewItemAmount
        '
        Me.txtNewItemAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewItemAmount.Location = New System.Drawing.Point(6, 201)
        Me.txtNewItemAmount.Name = "txtNewItemAmount"
        Me.txtNewItemAmount.Size = New System.Drawing.Size(66, 20)
        Me.txtNewItemAmount.TabIndex = 7
        Me.txtNewItemAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbSubCategory
        '
        Me.cmbSubCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSubCategory.FormattingEnabled = True
        Me.cmbSubCategory.Location = New System.Drawing.Point(6, 148)
        Me.cmbSubCategory.Name = "cmbSubCategory"
        Me.cmbSubCategory.Size = New System.Drawing.Size(106, 21)
        Me.cmbSubCategory.TabIndex = 6
        Me.cmbSubCategory.Text = "Sub category..."
        '
        'cmbCategory
        '
        Me.cmbCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCategory.FormattingEnabled = True
        Me.cmbCategory.Location = New System.Drawing.Point(6, 114)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(106, 21)
        Me.cmbCategory.TabIndex = 5
        Me.cmbCategory.Text = "Category..."
        '
        'btnAddIncExp
        '
        Me.btnAddIncExp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddIncExp.Location = New System.Drawing.Point(132, 195)
        Me.btnAddIncExp.Name = "btnAddIncExp"
        Me.btnAddIncExp.Size = New System.Drawing.Size(120, 30)
        Me.btnAddIncExp.TabIndex = 8
        Me.btnAddIncExp.Text = "Add..."
        Me.btnAddIncExp.UseVisualStyleBackColor = True
        '
        'rdbExpVar
        '
        Me.rdbExpVar.AutoSize = True
        Me.rdbExpVar.Checked = True
        Me.rdbExpVar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbExpVar.Location = New System.Drawing.Point(6, 84)
        Me.rdbExpVar.Name = "rdbExpVar"
        Me.rdbExpVar.Size = New System.Drawing.Size(106, 17)
        Me.rdbExpVar.TabIndex = 4
        Me.rdbExpVar.TabStop = True
        Me.rdbExpVar.Text = "Variable expense"
        Me.rdbExpVar.UseVisualStyleBackColor = True
        '
        'rdbExpFix
        '
        Me.rdbExpFix.AutoSize = True
        Me.rdbExpFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbExpFix.Location = New System.Drawing.Point(6, 54)
        Me.rdbExpFix.Name = "rdbExpFix"
        Me.rdbExpFix.Size = New System.Drawing.Size(93, 17)
        Me.rdbExpFix.TabIndex = 3
        Me.rdbExpFix.Text = "Fixed expense"
        Me.rdbExpFix.UseVisualStyleBackColor = True
        '
        'rdbIncome
        '
        Me.rdbIncome.AutoSize = True
        Me.rdbIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbIncome.Location = New System.Drawing.Point(6, 24)
        Me.rdbIncome.Name = "rdbIncome"
        Me.rdbIncome.Size = New System.Drawing.Size(60, 17)
        Me.rdbIncome.TabIndex = 2
        Me.rdbIncome.Text = "Income"
        Me.rdbIncome.UseVisualStyleBackColor = True
        '
        'grpSummary
        '
        Me.grpSummary.Controls.Add(Me.lblSumProfit)
        Me.grpSummary.Controls.Add(Me.lblSumProfitCurr)
        Me.grpSummary.Controls.Add(Me.lblSumExpCurr)
        Me.grpSummary.Controls.Add(Me.lblSumIncCurr)
        Me.grpSummary.Controls.Add(Me.lblSumProfitAmount)
        Me.grpSummary.Controls.Add(Me.lblSumExpAmount)
        Me.grpSummary.Controls.Add(Me.lblSumIncAmount)
        Me.grpSummary.Controls.Add(Me.lblSumExpenses)
        Me.grpSummary.Controls.Add(Me.lblSumIncome)
        Me.grpSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSummary.Location = New System.Drawing.Point(12, 498)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Size = New System.Drawing.Size(258, 115)
        Me.grpSummary.TabIndex = 4
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Total summary..."
        '
        'lblSumProfit
        '
        Me.lblSumProfit.AutoSize = True
        Me.lblSumProfit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumProfit.Location = New System.Drawing.Point(3, 89)
        Me.lblSumProfit.Name = "lblSumProfit"
        Me.lblSumProfit.Size = New System.Drawing.Size(81, 13)
        Me.lblSumProfit.TabIndex = 5
        Me.lblSumProfit.Text = "Profit / Loss:"
        '
        'lblSumProfitCurr
        '
        Me.lblSumProfitCurr.AutoSize = True
        Me.lblSumProfitCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumProfitCurr.Location = New System.Drawing.Point(220, 89)
        Me.lblSumProfitCurr.Name = "lblSumProfitCurr"
        Me.lblSumProfitCurr.Size = New System.Drawing.Size(32, 13)
        Me.lblSumProfitCurr.TabIndex = 4
        Me.lblSumProfitCurr.Text = "CAD"
        '
        'lblSumExpCurr
        '
        Me.lblSumExpCurr.AutoSize = True
        Me.lblSumExpCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumExpCurr.Location = New System.Drawing.Point(220, 51)
        Me.lblSumExpCurr.Name = "lblSumExpCurr"
        Me.lblSumExpCurr.Size = New System.Drawing.Size(29, 13)
        Me.lblSumExpCurr.TabIndex = 4
        Me.lblSumExpCurr.Text = "CAD"
        '
        'lblSumIncCurr
        '
        Me.lblSumIncCurr.AutoSize = True
        Me.lblSumIncCurr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumIncCurr.Location = New System.Drawing.Point(220, 24)
        Me.lblSumIncCurr.Name = "lblSumIncCurr"
        Me.lblSumIncCurr.Size = New System.Drawing.Size(29, 13)
        Me.lblSumIncCurr.TabIndex = 4
        Me.lblSumIncCurr.Text = "CAD"
        '
        'lblSumProfitAmount
        '
        Me.lblSumProfitAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSumProfitAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumProfitAmount.Location = New System.Drawing.Point(132, 86)
        Me.lblSumProfitAmount.Name = "lblSumProfitAmount"
        Me.lblSumProfitAmount.Size = New System.Drawing.Size(81, 20)
        Me.lblSumProfitAmount.TabIndex = 3
        Me.lblSumProfitAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumExpAmount
        '
        Me.lblSumExpAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSumExpAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumExpAmount.Location = New System.Drawing.Point(132, 47)
        Me.lblSumExpAmount.Name = "lblSumExpAmount"
        Me.lblSumExpAmount.Size = New System.Drawing.Size(81, 20)
        Me.lblSumExpAmount.TabIndex = 3
        Me.lblSumExpAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumIncAmount
        '
        Me.lblSumIncAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSumIncAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumIncAmount.Location = New System.Drawing.Point(132, 20)
        Me.lblSumIncAmount.Name = "lblSumIncAmount"
        Me.lblSumIncAmount.Size = New System.Drawing.Size(81, 20)
        Me.lblSumIncAmount.TabIndex = 3
        Me.lblSumIncAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumExpenses
        '
        Me.lblSumExpenses.AutoSize = True
        Me.lblSumExpenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumExpenses.Location = New System.Drawing.Point(3, 54)
        Me.lblSumExpenses.Name = "lblSumExpenses"
        Me.lblSumExpenses.Size = New System.Drawing.Size(56, 13)
        Me.lblSumExpenses.TabIndex = 0
        Me.lblSumExpenses.Text = "Expenses:"
        '
        'lblSumIncome
        '
        Me.lblSumIncome.AutoSize = True
        Me.lblSumIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSumIncome.Location = New System.Drawing.Point(3, 24)
        Me.lblSumIncome.Name = "lblSumIncome"
        Me.lblSumIncome.Size = New System.Drawing.Size(45, 13)
        Me.lblSumIncome.TabIndex = 0
        Me.lblSumIncome.Text = "Income:"
        '
        'cmnContextHeader
        '
        Me.cmnContextHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnResetColWidth})
        Me.cmnContextHeader.Name = "cmnContextHeader"
        Me.cmnContextHeader.ShowImageMargin = False
        Me.cmnContextHeader.Size = New System.Drawing.Size(57, 26)
        '
        'cmnResetColWidth
        '
        Me.cmnResetColWidth.Name = "cmnResetColWidth"
        Me.cmnResetColWidth.Size = New System.Drawing.Size(56, 22)
        Me.cmnResetColWidth.Text = "R"
        '
        'cmnContextIncExpFix
        '
        Me.cmnContextIncExpFix.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnWeekly, Me.cmnBiWeekly, Me.cmnMonthly, Me.cmnQuarterly, Me.cmnSemiAnnual, Me.cmnAnnual, Me.cmnUserDefined, Me.cmnNotCarryOver})
        Me.cmnContextIncExpFix.Name = "cmnContextIncExpFix"
        Me.cmnContextIncExpFix.Size = New System.Drawing.Size(254, 180)
        '
        'cmnWeekly
        '
        Me.cmnWeekly.Name = "cmnWeekly"
        Me.cmnWeekly.Size = New System.Drawing.Size(253, 22)
        Me.cmnWeekly.Text = "Weekly"
        '
        'cmnBiWeekly
        '
        Me.cmnBiWeekly.Name = "cmnBiWeekly"
        Me.cmnBiWeekly.Size = New System.Drawing.Size(253, 22)
        Me.cmnBiWeekly.Text = "Bi-weekly"
        '
        'cmnMonthly
        '
        Me.cmnMonthly.Name = "cmnMonthly"
        Me.cmnMonthly.Size = New System.Drawing.Size(253, 22)
        Me.cmnMonthly.Text = "Monthly"
        '
        'cmnQuarterly
        '
        Me.cmnQuarterly.Name = "cmnQuarterly"
        Me.cmnQuarterly.Size = New System.Drawing.Size(253, 22)
        Me.cmnQuarterly.Text = "Quarterly"
        '
        'cmnSemiAnnual
        '
        Me.cmnSemiAnnual.Name = "cmnSemiAnnual"
        Me.cmnSemiAnnual.Size = New System.Drawing.Size(253, 22)
        Me.cmnSemiAnnual.Text = "Semi-annually"
        '
        'cmnAnnual
        '
        Me.cmnAnnual.Name = "cmnAnnual"
        Me.cmnAnnual.Size = New System.Drawing.Size(253, 22)
        Me.cmnAnnual.Text = "Annually"
        '
        'cmnUserDefined
        '
        Me.cmnUserDefined.Name = "cmnUserDefined"
        Me.cmnUserDefined.Size = New System.Drawing.Size(253, 22)
        Me.cmnUserDefined.Text = "User defined"
        '
        'cmnNotCarryOver
        '
        Me.cmnNotCarryOver.Name = "cmnNotCarryOver"
        Me.cmnNotCarryOver.Size = New System.Drawing.Size(253, 22)
        Me.cmnNotCarryOver.Text = "do NOT carry over automatically..."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1089, 635)
        Me.Controls.Add(Me.grpSummary)
        Me.Controls.Add(Me.grpNewItem)
        Me.Controls.Add(Me.tabTableMain)
        Me.Controls.Add(Me.cmbShow)
        Me.Controls.Add(Me.lblShow)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.tabMenuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(810, 505)
        Me.Name = "frmMain"
        Me.Text = "Household Accounting Book"
        Me.tabMenuMain.ResumeLayout(False)
        Me.tabMenuHome.ResumeLayout(False)
        Me.tabMenuHome.PerformLayout()
        Me.tabMenuEval.ResumeLayout(False)
        Me.tabMenuTools.ResumeLayout(False)
        Me.tabMenuHelp.ResumeLayout(False)
        Me.tabTableMain.ResumeLayout(False)
        Me.tabIncome.ResumeLayout(False)
        CType(Me.dgvIncome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabExpFix.ResumeLayout(False)
        CType(Me.dgvExpFix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabExpVar.ResumeLayout(False)
        CType(Me.dgvExpVar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRewPoints.ResumeLayout(False)
        Me.tabRewPoints.PerformLayout()
        CType(Me.dgvRewPoints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNewItem.ResumeLayout(False)
        Me.grpNewItem.PerformLayout()
        Me.grpSummary.ResumeLayout(False)
        Me.grpSummary.PerformLayout()
        Me.cmnContextHeader.ResumeLayout(False)
        Me.cmnContextIncExpFix.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
