<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvalOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvalOptions))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tabOptions = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.grpGenPrintFormat = New System.Windows.Forms.GroupBox()
        Me.rdbGenPrintLandsc = New System.Windows.Forms.RadioButton()
        Me.rdbGenPrintPortr = New System.Windows.Forms.RadioButton()
        Me.chkGenLinkGraphTable = New System.Windows.Forms.CheckBox()
        Me.tabOverview = New System.Windows.Forms.TabPage()
        Me.chkOvervShadow = New System.Windows.Forms.CheckBox()
        Me.chkOvervShowValues = New System.Windows.Forms.CheckBox()
        Me.btnOvervProfit = New System.Windows.Forms.Button()
        Me.btnOvervExpVar = New System.Windows.Forms.Button()
        Me.btnOvervExpFix = New System.Windows.Forms.Button()
        Me.btnOvervIncome = New System.Windows.Forms.Button()
        Me.btnOvervBackgr = New System.Windows.Forms.Button()
        Me.lblOvervProfitValue = New System.Windows.Forms.Label()
        Me.lblOvervExpVarValue = New System.Windows.Forms.Label()
        Me.lblOvervExpFixValue = New System.Windows.Forms.Label()
        Me.lblOvervIncValue = New System.Windows.Forms.Label()
        Me.lblOvervBackgrValue = New System.Windows.Forms.Label()
        Me.lblOvervProfit = New System.Windows.Forms.Label()
        Me.lblOvervExpVar = New System.Windows.Forms.Label()
        Me.lblOvervExpFix = New System.Windows.Forms.Label()
        Me.lblOvervIncome = New System.Windows.Forms.Label()
        Me.lblOvervBackgr = New System.Windows.Forms.Label()
        Me.tabIncExp = New System.Windows.Forms.TabPage()
        Me.chkExpShadow = New System.Windows.Forms.CheckBox()
        Me.chkExpShowValue = New System.Windows.Forms.CheckBox()
        Me.rdbExpColChart = New System.Windows.Forms.RadioButton()
        Me.rdbExpPieChart = New System.Windows.Forms.RadioButton()
        Me.dgvExpColCateg = New System.Windows.Forms.DataGridView()
        Me.btnExpColCateg = New System.Windows.Forms.Button()
        Me.btnExpBackgr = New System.Windows.Forms.Button()
        Me.lblExpBackgrValue = New System.Windows.Forms.Label()
        Me.lblExpColCateg = New System.Windows.Forms.Label()
        Me.lblExpBackgr = New System.Windows.Forms.Label()
        Me.tabDevelopment = New System.Windows.Forms.TabPage()
        Me.chkDevGridLines = New System.Windows.Forms.CheckBox()
        Me.btnDevColCateg = New System.Windows.Forms.Button()
        Me.dgvDevColCateg = New System.Windows.Forms.DataGridView()
        Me.lblDevColCateg = New System.Windows.Forms.Label()
        Me.btnDevBackgr = New System.Windows.Forms.Button()
        Me.lblDevBackgrValue = New System.Windows.Forms.Label()
        Me.lblDevBackgr = New System.Windows.Forms.Label()
        Me.cldEvalOptions = New System.Windows.Forms.ColorDialog()
        Me.cmnContextColors = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnResetColors = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabOptions.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.grpGenPrintFormat.SuspendLayout()
        Me.tabOverview.SuspendLayout()
        Me.tabIncExp.SuspendLayout()
        CType(Me.dgvExpColCateg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDevelopment.SuspendLayout()
        CType(Me.dgvDevColCateg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnContextColors.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(295, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.tabGeneral)
        Me.tabOptions.Controls.Add(Me.tabOverview)
        Me.tabOptions.Controls.Add(Me.tabIncExp)
        Me.tabOptions.Controls.Add(Me.tabDevelopment)
        Me.tabOptions.Location = New System.Drawing.Point(12, 12)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Padding = New System.Drawing.Point(10, 10)
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(393, 290)
        Me.tabOptions.TabIndex = 1
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.grpGenPrintFormat)
        Me.tabGeneral.Controls.Add(Me.chkGenLinkGraphTable)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 36)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(385, 250)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'grpGenPrintFormat
        '
        Me.grpGenPrintFormat.Controls.Add(Me.rdbGenPrintLandsc)
        Me.grpGenPrintFormat.Controls.Add(Me.rdbGenPrintPortr)
        Me.grpGenPrintFormat.Location = New System.Drawing.Point(23, 65)
        Me.grpGenPrintFormat.Name = "grpGenPrintFormat"
        Me.grpGenPrintFormat.Size = New System.Drawing.Size(340, 100)
        Me.grpGenPrintFormat.TabIndex = 1
        Me.grpGenPrintFormat.TabStop = False
        Me.grpGenPrintFormat.Text = "Print format"
        '
        'rdbGenPrintLandsc
        '
        Me.rdbGenPrintLandsc.AutoSize = True
        Me.rdbGenPrintLandsc.Location = New System.Drawing.Point(32, 62)
        Me.rdbGenPrintLandsc.Name = "rdbGenPrintLandsc"
        Me.rdbGenPrintLandsc.Size = New System.Drawing.Size(78, 17)
        Me.rdbGenPrintLandsc.TabIndex = 0
        Me.rdbGenPrintLandsc.TabStop = True
        Me.rdbGenPrintLandsc.Text = "Landscape"
        Me.rdbGenPrintLandsc.UseVisualStyleBackColor = True
        '
        'rdbGenPrintPortr
        '
        Me.rdbGenPrintPortr.AutoSize = True
        Me.rdbGenPrintPortr.Location = New System.Drawing.Point(32, 30)
        Me.rdbGenPrintPortr.Name = "rdbGenPrintPortr"
        Me.rdbGenPrintPortr.Size = New System.Drawing.Size(58, 17)
        Me.rdbGenPrintPortr.TabIndex = 0
        Me.rdbGenPrintPortr.TabStop = True
        Me.rdbGenPrintPortr.Text = "Portrait"
        Me.rdbGenPrintPortr.UseVisualStyleBackColor = True
        '
        'chkGenLinkGraphTable
        '
        Me.chkGenLinkGraphTable.AutoSize = True
        Me.chkGenLinkGraphTable.Location = New System.Drawing.Point(23, 23)
        Me.chkGenLinkGraphTable.Name = "chkGenLinkGraphTable"
        Me.chkGenLinkGraphTable.Size = New System.Drawing.Size(192, 17)
        Me.chkGenLinkGraphTable.TabIndex = 0
        Me.chkGenLinkGraphTable.Text = "Link graphic evaluation and table..."
        Me.chkGenLinkGraphTable.UseVisualStyleBackColor = True
        '
        'tabOverview
        '
        Me.tabOverview.Controls.Add(Me.chkOvervShadow)
        Me.tabOverview.Controls.Add(Me.chkOvervShowValues)
        Me.tabOverview.Controls.Add(Me.btnOvervProfit)
        Me.tabOverview.Controls.Add(Me.btnOvervExpVar)
        Me.tabOverview.Controls.Add(Me.btnOvervExpFix)
        Me.tabOverview.Controls.Add(Me.btnOvervIncome)
        Me.tabOverview.Controls.Add(Me.btnOvervBackgr)
        Me.tabOverview.Controls.Add(Me.lblOvervProfitValue)
        Me.tabOverview.Controls.Add(Me.lblOvervExpVarValue)
        Me.tabOverview.Controls.Add(Me.lblOvervExpFixValue)
        Me.tabOverview.Controls.Add(Me.lblOvervIncValue)
        Me.tabOverview.Controls.Add(Me.lblOvervBackgrValue)
        Me.tabOverview.Controls.Add(Me.lblOvervProfit)
        Me.tabOverview.Controls.Add(Me.lblOvervExpVar)
        Me.tabOverview.Controls.Add(Me.lblOvervExpFix)
        Me.tabOverview.Controls.Add(Me.lblOvervIncome)
        Me.tabOverview.Controls.Add(Me.lblOvervBackgr)
        Me.tabOverview.Location = New System.Drawing.Point(4, 36)
        Me.tabOverview.Name = "tabOverview"
        Me.tabOverview.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOverview.Size = New System.Drawing.Size(385, 250)
        Me.tabOverview.TabIndex = 1
        Me.tabOverview.Text = "Overviews"
        Me.tabOverview.UseVisualStyleBackColor = True
        '
        'chkOvervShadow
        '
        Me.chkOvervShadow.AutoSize = True
        Me.chkOvervShadow.Location = New System.Drawing.Point(136, 207)
        Me.chkOvervShadow.Name = "chkOvervShadow"
        Me.chkOvervShadow.Size = New System.Drawing.Size(74, 17)
        Me.chkOvervShadow.TabIndex = 6
        Me.chkOvervShadow.Text = "Shadow..."
        Me.chkOvervShadow.UseVisualStyleBackColor = True
        '
        'chkOvervShowValues
        '
        Me.chkOvervShowValues.AutoSize = True
        Me.chkOvervShowValues.Location = New System.Drawing.Point(9, 207)
        Me.chkOvervShowValues.Name = "chkOvervShowValues"
        Me.chkOvervShowValues.Size = New System.Drawing.Size(96, 17)
        Me.chkOvervShowValues.TabIndex = 5
        Me.chkOvervShowValues.Text = "Show values..."
        Me.chkOvervShowValues.UseVisualStyleBackColor = True
        '
        'btnOvervProfit
        '
        Me.btnOvervProfit.Location = New System.Drawing.Point(197, 159)
        Me.btnOvervProfit.Name = "btnOvervProfit"
        Me.btnOvervProfit.Size = New System.Drawing.Size(35, 21)
        Me.btnOvervProfit.TabIndex = 4
        Me.btnOvervProfit.Text = "..."
        Me.btnOvervProfit.UseVisualStyleBackColor = True
        '
        'btnOvervExpVar
        '
        Me.btnOvervExpVar.Location = New System.Drawing.Point(197, 124)
        Me.btnOvervExpVar.Name = "btnOvervExpVar"
        Me.btnOvervExpVar.Size = New System.Drawing.Size(35, 21)
        Me.btnOvervExpVar.TabIndex = 3
        Me.btnOvervExpVar.Text = "..."
        Me.btnOvervExpVar.UseVisualStyleBackColor = True
        '
        'btnOvervExpFix
        '
        Me.btnOvervExpFix.Location = New System.Drawing.Point(197, 89)
        Me.btnOvervExpFix.Name = "btnOvervExpFix"
        Me.btnOvervExpFix.Size = New System.Drawing.Size(35, 21)
        Me.btnOvervExpFix.TabIndex = 2
        Me.btnOvervExpFix.Text = "..."
        Me.btnOvervExpFix.UseVisualStyleBackColor = True
        '
        'btnOvervIncome
        '
        Me.btnOvervIncome.Location = New System.Drawing.Point(197, 54)
        Me.btnOvervIncome.Name = "btnOvervIncome"
        Me.btnOvervIncome.Size = New System.Drawing.Size(35, 21)
        Me.btnOvervIncome.TabIndex = 1
        Me.btnOvervIncome.Text = "..."
        Me.btnOvervIncome.UseVisualStyleBackColor = True
        '
        'btnOvervBackgr
        '
        Me.btnOvervBackgr.Location = New System.Drawing.Point(197, 19)
        Me.btnOvervBackgr.Name = "btnOvervBackgr"
        Me.btnOvervBackgr.Size = New System.Drawing.Size(35, 21)
        Me.btnOvervBackgr.TabIndex = 0
        Me.btnOvervBackgr.Text = "..."
        Me.btnOvervBackgr.UseVisualStyleBackColor = True
        '
        'lblOvervProfitValue
        '
        Me.lblOvervProfitValue.BackColor = System.Drawing.Color.Transparent
        Me.lblOvervProfitValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOvervProfitValue.Location = New System.Drawing.Point(136, 159)
        Me.lblOvervProfitValue.Name = "lblOvervProfitValue"
        Me.lblOvervProfitValue.Size = New System.Drawing.Size(35, 21)
        Me.lblOvervProfitValue.TabIndex = 1
        Me.lblOvervProfitValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervExpVarValue
        '
        Me.lblOvervExpVarValue.BackColor = System.Drawing.Color.Transparent
        Me.lblOvervExpVarValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOvervExpVarValue.Location = New System.Drawing.Point(136, 124)
        Me.lblOvervExpVarValue.Name = "lblOvervExpVarValue"
        Me.lblOvervExpVarValue.Size = New System.Drawing.Size(35, 21)
        Me.lblOvervExpVarValue.TabIndex = 1
        Me.lblOvervExpVarValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervExpFixValue
        '
        Me.lblOvervExpFixValue.BackColor = System.Drawing.Color.Transparent
        Me.lblOvervExpFixValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOvervExpFixValue.Location = New System.Drawing.Point(136, 89)
        Me.lblOvervExpFixValue.Name = "lblOvervExpFixValue"
        Me.lblOvervExpFixValue.Size = New System.Drawing.Size(35, 21)
        Me.lblOvervExpFixValue.TabIndex = 1
        Me.lblOvervExpFixValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervIncValue
        '
        Me.lblOvervIncValue.BackColor = System.Drawing.Color.Transparent
        Me.lblOvervIncValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOvervIncValue.Location = New System.Drawing.Point(136, 54)
        Me.lblOvervIncValue.Name = "lblOvervIncValue"
        Me.lblOvervIncValue.Size = New System.Drawing.Size(35, 21)
        Me.lblOvervIncValue.TabIndex = 1
        Me.lblOvervIncValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervBackgrValue
        '
        Me.lblOvervBackgrValue.BackColor = System.Drawing.Color.Transparent
        Me.lblOvervBackgrValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOvervBackgrValue.Location = New System.Drawing.Point(136, 19)
        Me.lblOvervBackgrValue.Name = "lblOvervBackgrValue"
        Me.lblOvervBackgrValue.Size = New System.Drawing.Size(35, 21)
        Me.lblOvervBackgrValue.TabIndex = 1
        Me.lblOvervBackgrValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOvervProfit
        '
        Me.lblOvervProfit.AutoSize = True
        Me.lblOvervProfit.Location = New System.Drawing.Point(6, 163)
        Me.lblOvervProfit.Name = "lblOvervProfit"
        Me.lblOvervProfit.Size = New System.Drawing.Size(64, 13)
        Me.lblOvervProfit.TabIndex = 0
        Me.lblOvervProfit.Text = "Profit / Loss"
        '
        'lblOvervExpVar
        '
        Me.lblOvervExpVar.AutoSize = True
        Me.lblOvervExpVar.Location = New System.Drawing.Point(6, 128)
        Me.lblOvervExpVar.Name = "lblOvervExpVar"
        Me.lblOvervExpVar.Size = New System.Drawing.Size(94, 13)
        Me.lblOvervExpVar.TabIndex = 0
        Me.lblOvervExpVar.Text = "Variable Expenses"
        '
        'lblOvervExpFix
        '
        Me.lblOvervExpFix.AutoSize = True
        Me.lblOvervExpFix.Location = New System.Drawing.Point(6, 93)
        Me.lblOvervExpFix.Name = "lblOvervExpFix"
        Me.lblOvervExpFix.Size = New System.Drawing.Size(81, 13)
        Me.lblOvervExpFix.TabIndex = 0
        Me.lblOvervExpFix.Text = "Fixed Expenses"
        '
        'lblOvervIncome
        '
        Me.lblOvervIncome.AutoSize = True
        Me.lblOvervIncome.Location = New System.Drawing.Point(6, 58)
        Me.lblOvervIncome.Name = "lblOvervIncome"
        Me.lblOvervIncome.Size = New System.Drawing.Size(42, 13)
        Me.lblOvervIncome.TabIndex = 0
        Me.lblOvervIncome.Text = "Income"
        '
        'lblOvervBackgr
        '
        Me.lblOvervBackgr.AutoSize = True
        Me.lblOvervBackgr.Location = New System.Drawing.Point(6, 23)
        Me.lblOvervBackgr.Name = "lblOvervBackgr"
        Me.lblOvervBackgr.Size = New System.Drawing.Size(65, 13)
        Me.lblOvervBackgr.TabIndex = 0
        Me.lblOvervBackgr.Text = "Background"
        '
        'tabIncExp
        '
        Me.tabIncExp.Controls.Add(Me.chkExpShadow)
        Me.tabIncExp.Controls.Add(Me.chkExpShowValue)
        Me.tabIncExp.Controls.Add(Me.rdbExpColChart)
        Me.tabIncExp.Controls.Add(Me.rdbExpPieChart)
        Me.tabIncExp.Controls.Add(Me.dgvExpColCateg)
        Me.tabIncExp.Controls.Add(Me.btnExpColCateg)
        Me.tabIncExp.Controls.Add(Me.btnExpBackgr)
        Me.tabIncExp.Controls.Add(Me.lblExpBackgrValue)
        Me.tabIncExp.Controls.Add(Me.lblExpColCateg)
        Me.tabIncExp.Controls.Add(Me.lblExpBackgr)
        Me.tabIncExp.Location = New System.Drawing.Point(4, 36)
        Me.tabIncExp.Name = "tabIncExp"
        Me.tabIncExp.Size = New System.Drawing.Size(385, 250)
        Me.tabIncExp.TabIndex = 2
        Me.tabIncExp.Text = "Income/Expenses"
        Me.tabIncExp.UseVisualStyleBackColor = True
        '
        'chkExpShadow
        '
        Me.chkExpShadow.AutoSize = True
        Me.chkExpShadow.Location = New System.Drawing.Point(197, 221)
        Me.chkExpShadow.Name = "chkExpShadow"
        Me.chkExpShadow.Size = New System.Drawing.Size(74, 17)
        Me.chkExpShadow.TabIndex = 7
        Me.chkExpShadow.Text = "Shadow..."
        Me.chkExpShadow.UseVisualStyleBackColor = True
        '
        'chkExpShowValue
        '
        Me.chkExpShowValue.AutoSize = True
        Me.chkExpShowValue.Location = New System.Drawing.Point(197, 196)
        Me.chkExpShowValue.Name = "chkExpShowValue"
        Me.chkExpShowValue.Size = New System.Drawing.Size(97, 17)
        Me.chkExpShowValue.TabIndex = 7
        Me.chkExpShowValue.Text = "Show Values..."
        Me.chkExpShowValue.UseVisualStyleBackColor = True
        '
        'rdbExpColChart
        '
        Me.rdbExpColChart.AutoSize = True
        Me.rdbExpColChart.Location = New System.Drawing.Point(9, 220)
        Me.rdbExpColChart.Name = "rdbExpColChart"
        Me.rdbExpColChart.Size = New System.Drawing.Size(88, 17)
        Me.rdbExpColChart.TabIndex = 6
        Me.rdbExpColChart.TabStop = True
        Me.rdbExpColChart.Text = "Column Chart"
        Me.rdbExpColChart.UseVisualStyleBackColor = True
        '
        'rdbExpPieChart
        '
        Me.rdbExpPieChart.AutoSize = True
        Me.rdbExpPieChart.Location = New System.Drawing.Point(9, 195)
        Me.rdbExpPieChart.Name = "rdbExpPieChart"
        Me.rdbExpPieChart.Size = New System.Drawing.Size(68, 17)
        Me.rdbExpPieChart.TabIndex = 6
        Me.rdbExpPieChart.TabStop = True
        Me.rdbExpPieChart.Text = "Pie Chart"
        Me.rdbExpPieChart.UseVisualStyleBackColor = True
        '
        'dgvExpColCateg
        '
        Me.dgvExpColCateg.AllowUserToAddRows = False
        Me.dgvExpColCateg.AllowUserToDeleteRows = False
        Me.dgvExpColCateg.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvExpColCateg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExpColCateg.Location = New System.Drawing.Point(9, 75)
        Me.dgvExpColCateg.MultiSelect = False
        Me.dgvExpColCateg.Name = "dgvExpColCateg"
        Me.dgvExpColCateg.ReadOnly = True
        Me.dgvExpColCateg.RowHeadersVisible = False
        Me.dgvExpColCateg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvExpColCateg.Size = New System.Drawing.Size(325, 111)
        Me.dgvExpColCateg.TabIndex = 5
        '
        'btnExpColCateg
        '
        Me.btnExpColCateg.Location = New System.Drawing.Point(340, 165)
        Me.btnExpColCateg.Name = "btnExpColCateg"
        Me.btnExpColCateg.Size = New System.Drawing.Size(35, 21)
        Me.btnExpColCateg.TabIndex = 4
        Me.btnExpColCateg.Text = "..."
        Me.btnExpColCateg.UseVisualStyleBackColor = True
        '
        'btnExpBackgr
        '
        Me.btnExpBackgr.Location = New System.Drawing.Point(197, 19)
        Me.btnExpBackgr.Name = "btnExpBackgr"
        Me.btnExpBackgr.Size = New System.Drawing.Size(35, 21)
        Me.btnExpBackgr.TabIndex = 4
        Me.btnExpBackgr.Text = "..."
        Me.btnExpBackgr.UseVisualStyleBackColor = True
        '
        'lblExpBackgrValue
        '
        Me.lblExpBackgrValue.BackColor = System.Drawing.Color.Transparent
        Me.lblExpBackgrValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblExpBackgrValue.Location = New System.Drawing.Point(136, 19)
        Me.lblExpBackgrValue.Name = "lblExpBackgrValue"
        Me.lblExpBackgrValue.Size = New System.Drawing.Size(35, 21)
        Me.lblExpBackgrValue.TabIndex = 3
        Me.lblExpBackgrValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExpColCateg
        '
        Me.lblExpColCateg.AutoSize = True
        Me.lblExpColCateg.Location = New System.Drawing.Point(6, 57)
        Me.lblExpColCateg.Name = "lblExpColCateg"
        Me.lblExpColCateg.Size = New System.Drawing.Size(83, 13)
        Me.lblExpColCateg.TabIndex = 0
        Me.lblExpColCateg.Text = "Column Colors..."
        '
        'lblExpBackgr
        '
        Me.lblExpBackgr.AutoSize = True
        Me.lblExpBackgr.Location = New System.Drawing.Point(6, 23)
        Me.lblExpBackgr.Name = "lblExpBackgr"
        Me.lblExpBackgr.Size = New System.Drawing.Size(65, 13)
        Me.lblExpBackgr.TabIndex = 0
        Me.lblExpBackgr.Text = "Background"
        '
        'tabDevelopment
        '
        Me.tabDevelopment.Controls.Add(Me.chkDevGridLines)
        Me.tabDevelopment.Controls.Add(Me.btnDevColCateg)
        Me.tabDevelopment.Controls.Add(Me.dgvDevColCateg)
        Me.tabDevelopment.Controls.Add(Me.lblDevColCateg)
        Me.tabDevelopment.Controls.Add(Me.btnDevBackgr)
        Me.tabDevelopment.Controls.Add(Me.lblDevBackgrValue)
        Me.tabDevelopment.Controls.Add(Me.lblDevBackgr)
        Me.tabDevelopment.Location = New System.Drawing.Point(4, 36)
        Me.tabDevelopment.Name = "tabDevelopment"
        Me.tabDevelopment.Size = New System.Drawing.Size(385, 250)
        Me.tabDevelopment.TabIndex = 3
        Me.tabDevelopment.Text = "Development"
        Me.tabDevelopment.UseVisualStyleBackColor = True
        '
        'chkDevGridLines
        '
        Me.chkDevGridLines.AutoSize = True
        Me.chkDevGridLines.Location = New System.Drawing.Point(9, 195)
        Me.chkDevGridLines.Name = "chkDevGridLines"
        Me.chkDevGridLines.Size = New System.Drawing.Size(105, 17)
        Me.chkDevGridLines.TabIndex = 11
        Me.chkDevGridLines.Text = "Show Gridlines..."
        Me.chkDevGridLines.UseVisualStyleBackColor = True
        '
        'btnDevColCateg
        '
        Me.btnDevColCateg.Location = New System.Drawing.Point(340, 165)
        Me.btnDevColCateg.Name = "btnDevColCateg"
        Me.btnDevColCateg.Size = New System.Drawing.Size(35, 21)
        Me.btnDevColCateg.TabIndex = 10
        Me.btnDevColCateg.Text = "..."
        Me.btnDevColCateg.UseVisualStyleBackColor = True
        '
        'dgvDevColCateg
        '
        Me.dgvDevColCateg.AllowUserToAddRows = False
        Me.dgvDevColCateg.AllowUserToDeleteRows = False
        Me.dgvDevColCateg.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvDevColCateg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDevColCateg.Location = New System.Drawing.Point(9, 75)
        Me.dgvDevColCateg.MultiSelect = False
        Me.dgvDevColCateg.Name = "dgvDevColCateg"
        Me.dgvDevColCateg.ReadOnly = True
        Me.dgvDevColCateg.RowHeadersVisible = False
        Me.dgvDevColCateg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDevColCateg.Size = New System.Drawing.Size(325, 111)
        Me.dgvDevColCateg.TabIndex = 9
        '
        'lblDevColCateg
        '
        Me.lblDevColCateg.AutoSize = True
        Me.lblDevColCateg.Location = New System.Drawing.Point(6, 57)
        Me.lblDevColCateg.Name = "lblDevColCateg"
        Me.lblDevColCateg.Size = New System.Drawing.Size(83, 13)
        Me.lblDevColCateg.TabIndex = 8
        Me.lblDevColCateg.Text = "Column Colors..."
        '
        'btnDevBackgr
        '
        Me.btnDevBackgr.Location = New System.Drawing.Point(197, 19)
        Me.btnDevBackgr.Name = "btnDevBackgr"
        Me.btnDevBackgr.Size = New System.Drawing.Size(35, 21)
        Me.btnDevBackgr.TabIndex = 7
        Me.btnDevBackgr.Text = "..."
        Me.btnDevBackgr.UseVisualStyleBackColor = True
        '
        'lblDevBackgrValue
        '
        Me.lblDevBackgrValue.BackColor = System.Drawing.Color.Transparent
        Me.lblDevBackgrValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDevBackgrValue.Location = New System.Drawing.Point(136, 19)
        Me.lblDevBackgrValue.Name = "lblDevBackgrValue"
        Me.lblDevBackgrValue.Size = New System.Drawing.Size(35, 21)
        Me.lblDevBackgrValue.TabIndex = 6
        Me.lblDevBackgrValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDevBackgr
        '
        Me.lblDevBackgr.AutoSize = True
        Me.lblDevBackgr.Location = New System.Drawing.Point(6, 23)
        Me.lblDevBackgr.Name = "lblDevBackgr"
        Me.lblDevBackgr.Size = New System.Drawing.Size(65, 13)
        Me.lblDevBackgr.TabIndex = 5
        Me.lblDevBackgr.Text = "Background"
        '
        'cmnContextColors
        '
        Me.cmnContextColors.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnResetColors})
        Me.cmnContextColors.Name = "cmnContextColors"
        Me.cmnContextColors.ShowImageMargin = False
        Me.cmnContextColors.Size = New System.Drawing.Size(137, 26)
        '
        'cmnResetColors
        '
        Me.cmnResetColors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmnResetColors.Name = "cmnResetColors"
        Me.cmnResetColors.Size = New System.Drawing.Size(136, 22)
        Me.cmnResetColors.Text = "Reset all colors..."
        '
        'frmEvalOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 345)
        Me.Controls.Add(Me.tabOptions)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEvalOptions"
        Me.Text = "Options..."
        Me.tabOptions.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.grpGenPrintFormat.ResumeLayout(False)
        Me.grpGenPrintFormat.PerformLayout()
        Me.tabOverview.ResumeLayout(False)
        Me.tabOverview.PerformLayout()
        Me.tabIncExp.ResumeLayout(False)
        Me.tabIncExp.PerformLayout()
        CType(Me.dgvExpColCateg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDevelopment.ResumeLayout(False)
        Me.tabDevelopment.PerformLayout()
        CType(Me.dgvDevColCateg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnContextColors.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As Button
    Friend WithEvents tabOptions As TabControl
    Friend WithEvents tabGeneral As TabPage
    Friend WithEvents tabOverview As TabPage
    Friend WithEvents tabIncExp As TabPage
    Friend WithEvents tabDevelopment As TabPage
    Friend WithEvents lblOvervBackgr As Label
    Friend WithEvents lblOvervBackgrValue As Label
    Friend WithEvents btnOvervBackgr As Button
    Friend WithEvents cldEvalOptions As ColorDialog
    Friend WithEvents btnExpBackgr As Button
    Friend WithEvents lblExpBackgrValue As Label
    Friend WithEvents lblExpBackgr As Label
    Friend WithEvents btnDevBackgr As Button
    Friend WithEvents lblDevBackgrValue As Label
    Friend WithEvents lblDevBackgr As Label
    Friend WithEvents grpGenPrintFormat As GroupBox
    Friend WithEvents rdbGenPrintLandsc As RadioButton
    Friend WithEvents rdbGenPrintPortr As RadioButton
    Friend WithEvents chkGenLinkGraphTable As CheckBox
    Friend WithEvents btnOvervProfit As Button
    Friend WithEvents btnOvervExpVar As Button
    Friend WithEvents btnOvervExpFix As Button
    Friend WithEvents btnOvervIncome As Button
    Friend WithEvents lblOvervProfitValue As Label
    Friend WithEvents lblOvervExpVarValue As Label
    Friend WithEvents lblOvervExpFixValue As Label
    Friend WithEvents lblOvervIncValue As Label
    Friend WithEvents lblOvervIncome As Label
    Friend WithEvents lblOvervProfit As Label
    Friend WithEvents lblOvervExpVar As Label
    Friend WithEvents lblOvervExpFix As Label
    Friend WithEvents chkOvervShadow As CheckBox
    Friend WithEvents chkOvervShowValues As CheckBox
    Friend WithEvents dgvExpColCateg As DataGridView
    Friend WithEvents btnExpColCateg As Button
    Friend WithEvents lblExpColCateg As Label
    Friend WithEvents chkExpShadow As CheckBox
    Friend WithEvents chkExpShowValue As CheckBox
    Friend WithEvents rdbExpColChart As RadioButton
    Friend WithEvents rdbExpPieChart As RadioButton
    Friend WithEvents cmnContextColors As ContextMenuStrip
    Friend WithEvents cmnResetColors As ToolStripMenuItem
    Friend WithEvents lblDevColCateg As Label
    Friend WithEvents dgvDevColCateg As DataGridView
    Friend WithEvents btnDevColCateg As Button
    Friend WithEvents chkDevGridLines As CheckBox
End Class
