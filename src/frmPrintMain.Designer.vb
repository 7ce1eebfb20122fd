<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintMain))
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblTimeFrame = New System.Windows.Forms.Label()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.cmbTimeFrame = New System.Windows.Forms.ComboBox()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.grpTables = New System.Windows.Forms.GroupBox()
        Me.chkGridLines = New System.Windows.Forms.CheckBox()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.lblFontValue = New System.Windows.Forms.Label()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.cmbTableSort = New System.Windows.Forms.ComboBox()
        Me.chkTableAllItems = New System.Windows.Forms.CheckBox()
        Me.chkTableSummary = New System.Windows.Forms.CheckBox()
        Me.grpCharts = New System.Windows.Forms.GroupBox()
        Me.rdbColChart = New System.Windows.Forms.RadioButton()
        Me.rdbPieChart = New System.Windows.Forms.RadioButton()
        Me.chkChartDevelopment = New System.Windows.Forms.CheckBox()
        Me.chkChartDistribution = New System.Windows.Forms.CheckBox()
        Me.chkChartExpAll = New System.Windows.Forms.CheckBox()
        Me.chkChartExpVar = New System.Windows.Forms.CheckBox()
        Me.chkChartExpFix = New System.Windows.Forms.CheckBox()
        Me.chkChartOverviewMonth = New System.Windows.Forms.CheckBox()
        Me.chkChartOverview = New System.Windows.Forms.CheckBox()
        Me.chkChartIncome = New System.Windows.Forms.CheckBox()
        Me.pdlPrintMain = New System.Windows.Forms.PrintDialog()
        Me.pdcPrintMain = New System.Drawing.Printing.PrintDocument()
        Me.fdlPrintMain = New System.Windows.Forms.FontDialog()
        Me.grpTables.SuspendLayout()
        Me.grpCharts.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPrint
        '
        Me.btnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(200, 424)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(110, 30)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(84, 424)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 30)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblTimeFrame
        '
        Me.lblTimeFrame.AutoSize = True
        Me.lblTimeFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeFrame.Location = New System.Drawing.Point(12, 12)
        Me.lblTimeFrame.Name = "lblTimeFrame"
        Me.lblTimeFrame.Size = New System.Drawing.Size(69, 13)
        Me.lblTimeFrame.TabIndex = 2
        Me.lblTimeFrame.Text = "Time frame"
        '
        'dtpStart
        '
        Me.dtpStart.CalendarForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.dtpStart.CalendarTitleBackColor = System.Drawing.SystemColors.ControlText
        Me.dtpStart.CalendarTitleForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.dtpStart.Location = New System.Drawing.Point(133, 36)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(134, 20)
        Me.dtpStart.TabIndex = 3
        '
        'dtpEnd
        '
        Me.dtpEnd.Location = New System.Drawing.Point(133, 62)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(134, 20)
        Me.dtpEnd.TabIndex = 3
        '
        'cmbTimeFrame
        '
        Me.cmbTimeFrame.FormattingEnabled = True
        Me.cmbTimeFrame.Location = New System.Drawing.Point(111, 9)
        Me.cmbTimeFrame.Name = "cmbTimeFrame"
        Me.cmbTimeFrame.Size = New System.Drawing.Size(199, 21)
        Me.cmbTimeFrame.TabIndex = 4
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblStartDate.Location = New System.Drawing.Point(29, 42)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(53, 13)
        Me.lblStartDate.TabIndex = 5
        Me.lblStartDate.Text = "Start date"
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblEndDate.Location = New System.Drawing.Point(29, 68)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(50, 13)
        Me.lblEndDate.TabIndex = 5
        Me.lblEndDate.Text = "End date"
        '
        'grpTables
        '
        Me.grpTables.Controls.Add(Me.chkGridLines)
        Me.grpTables.Controls.Add(Me.btnFont)
        Me.grpTables.Controls.Add(Me.lblFontValue)
        Me.grpTables.Controls.Add(Me.lblFont)
        Me.grpTables.Controls.Add(Me.cmbTableSort)
        Me.grpTables.Controls.Add(Me.chkTableAllItems)
        Me.grpTables.Controls.Add(Me.chkTableSummary)
        Me.grpTables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTables.Location = New System.Drawing.Point(15, 106)
        Me.grpTables.Name = "grpTables"
        Me.grpTables.Size = New System.Drawing.Size(295, 133)
        Me.grpTables.TabIndex = 6
        Me.grpTables.TabStop = False
        Me.grpTables.Text = "Tables..."
        '
        'chkGridLines
        '
        Me.chkGridLines.AutoSize = True
        Me.chkGridLines.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGridLines.Location = New System.Drawing.Point(118, 74)
        Me.chkGridLines.Name = "chkGridLines"
        Me.chkGridLines.Size = New System.Drawing.Size(69, 17)
        Me.chkGridLines.TabIndex = 5
        Me.chkGridLines.Text = "Grid lines"
        Me.chkGridLines.UseVisualStyleBackColor = True
        '
        'btnFont
        '
        Me.btnFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFont.Location = New System.Drawing.Point(258, 100)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(31, 21)
        Me.btnFont.TabIndex = 4
        Me.btnFont.Text = "..."
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'lblFontValue
        '
        Me.lblFontValue.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblFontValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFontValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontValue.Location = New System.Drawing.Point(118, 100)
        Me.lblFontValue.Name = "lblFontValue"
        Me.lblFontValue.Size = New System.Drawing.Size(134, 21)
        Me.lblFontValue.TabIndex = 3
        Me.lblFontValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.Location = New System.Drawing.Point(14, 104)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(28, 13)
        Me.lblFont.TabIndex = 2
        Me.lblFont.Text = "Font"
        '
        'cmbTableSort
        '
        Me.cmbTableSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableSort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTableSort.FormattingEnabled = True
        Me.cmbTableSort.Location = New System.Drawing.Point(118, 43)
        Me.cmbTableSort.Name = "cmbTableSort"
        Me.cmbTableSort.Size = New System.Drawing.Size(171, 21)
        Me.cmbTableSort.TabIndex = 1
        '
        'chkTableAllItems
        '
        Me.chkTableAllItems.AutoSize = True
        Me.chkTableAllItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTableAllItems.Location = New System.Drawing.Point(17, 45)
        Me.chkTableAllItems.Name = "chkTableAllItems"
        Me.chkTableAllItems.Size = New System.Drawing.Size(64, 17)
        Me.chkTableAllItems.TabIndex = 0
        Me.chkTableAllItems.Text = "All items"
        Me.chkTableAllItems.UseVisualStyleBackColor = True
        '
        'chkTableSummary
        '
        Me.chkTableSummary.AutoSize = True
        Me.chkTableSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTableSummary.Location = New System.Drawing.Point(17, 22)
        Me.chkTableSummary.Name = "chkTableSummary"
        Me.chkTableSummary.Size = New System.Drawing.Size(158, 17)
        Me.chkTableSummary.TabIndex = 0
        Me.chkTableSummary.Text = "Summary of main categories"
        Me.chkTableSummary.UseVisualStyleBackColor = True
        '
        'grpCharts
        '
        Me.grpCharts.Controls.Add(Me.rdbColChart)
        Me.grpCharts.Controls.Add(Me.rdbPieChart)
        Me.grpCharts.Controls.Add(Me.chkChartDevelopment)
        Me.grpCharts.Controls.Add(Me.chkChartDistribution)
        Me.grpCharts.Controls.Add(Me.chkChartExpAll)
        Me.grpCharts.Controls.Add(Me.chkChartExpVar)
        Me.grpCharts.Controls.Add(Me.chkChartExpFix)
        Me.grpCharts.Controls.Add(Me.chkChartOverviewMonth)
        Me.grpCharts.Controls.Add(Me.chkChartOverview)
        Me.grpCharts.Controls.Add(Me.chkChartIncome)
        Me.grpCharts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCharts.Location = New System.Drawing.Point(15, 245)
        Me.grpCharts.Name = "grpCharts"
        Me.grpCharts.Size = New System.Drawing.Size(295, 173)
        Me.grpCharts.TabIndex = 7
        Me.grpCharts.TabStop = False
        Me.grpCharts.Text = "Charts..."
        '
        'rdbColChart
        '
        Me.rdbColChart.AutoSize = True
        Me.rdbColChart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbColChart.Location = New System.Drawing.Point(166, 73)
        Me.rdbColChart.Name = "rdbColChart"
        Me.rdbColChart.Size = New System.Drawing.Size(88, 17)
        Me.rdbColChart.TabIndex = 1
        Me.rdbColChart.TabStop = True
        Me.rdbColChart.Text = "Column Chart"
        Me.rdbColChart.UseVisualStyleBackColor = True
        '
        'rdbPieChart
        '
        Me.rdbPieChart.AutoSize = True
        Me.rdbPieChart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbPieChart.Location = New System.Drawing.Point(166, 53)
        Me.rdbPieChart.Name = "rdbPieChart"
        Me.rdbPieChart.Size = New System.Drawing.Size(68, 17)
        Me.rdbPieChart.TabIndex = 1
        Me.rdbPieChart.TabStop = True
        Me.rdbPieChart.Text = "Pie Chart"
        Me.rdbPieChart.UseVisualStyleBackColor = True
        '
        'chkChartDevelopment
        '
        Me.chkChartDevelopment.AutoSize = True
        Me.chkChartDevelopment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChartDevelopment.Location = New System.Drawing.Point(166, 147)
        Me.chkChartDevelopment.Name = "chkChartDevelopment"
        Me.chkChartDevelopment.Size = New System.Drawing.Size(89, 17)
        Me.chkChartDevelopment.TabIndex = 0
        Me.chkChartDevelopment.Text = "Development"
        Me.chkChartDevelopment.UseVisualStyleBackColor = True
        '
        'chkChartDistribution
        '
        Me.chkChartDistribution.AutoSize = True
        Me.chkChartDistribution.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChartDistribution.Location = New System.Drawing.Point(17, 147)
        Me.chkChartDistribution.Name = "chkChartDistribution"
        Me.chkChartDistribution.Size = New System.Drawing.Size(78, 17)
        Me.chkChartDistribution.TabIndex = 0
        Me.chkChartDistribution.Text = "Distribution"
        Me.chkChartDistribution.UseVisualStyleBackColor = True
        '
        'chkChartExpAll
        '
        Me.chkChartExpAll.AutoSize = True
        Me.chkChartExpAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChartExpAll.Location = New System.Drawing.Point(17, 116)
        Me.chkChartExpAll.Name = "chkChartExpAll"
        Me.chkChartExpAll.Size = New System.Drawing.Size(86, 17)
        Me.chkChartExpAll.TabIndex = 0
        Me.chkChartExpAll.Text = "All Expenses"
        Me.chkChartExpAll.UseVisualStyleBackColor = True
        '
        'chkChartExpVar
        '
        Me.chkChartExpVar.AutoSize = True
        Me.chkChartExpVar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChartExpVar.Location = New System.Drawing.Point(17, 95)
        Me.chkChartExpVar.Name = "chkChartExpVar"
        Me.chkChartExpVar.Size = New System.Drawing.Size(113, 17)
        Me.chkChartExpVar.TabIndex = 0
        Me.chkChartExpVar.Text = "Variable Expenses"
        Me.chkChartExpVar.UseVisualStyleBackColor = True
        '
        'chkChartExpFix
        '
        Me.chkChartExpFix.AutoSize = True
        Me.chkChartExpFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChartExpFix.Location = New System.Drawing.Point(17, 74)
        Me.chkChartExpFix.Name = "chkChartExpFix"
        Me.chkChartExpFix.Size = New System.Drawing.Size(100, 17)
        Me.chkChartExpFix.TabIndex = 0
        Me.chkChartExpFix.Text = "Fixed Expenses"
        Me.chkChartExpFix.UseVisualStyleBackColor = True
        '
        'chkChartOverviewMonth
        '
        Me.chkChartOverviewMonth.AutoSize = True
        Me.chkChartOverviewMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChartOverviewMonth.Location = New System.Drawing.Point(166, 21)
        Me.chkChartOverviewMonth.Name = "chkChartOverviewMonth"
        Me.chkChartOverviewMonth.Size = New System.Drawing.Size(116, 17)
        Me.chkChartOverviewMonth.TabIndex = 0
        Me.chkChartOverviewMonth.Text = "Overview (monthly)"
        Me.chkChartOverviewMonth.UseVisualStyleBackColor = True
        '
        'chkChartOverview
        '
        Me.chkChartOverview.AutoSize = True
        Me.chkChartOverview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChartOverview.Location = New System.Drawing.Point(17, 21)
        Me.chkChartOverview.Name = "chkChartOverview"
        Me.chkChartOverview.Size = New System.Drawing.Size(100, 17)
        Me.chkChartOverview.TabIndex = 0
        Me.chkChartOverview.Text = "Overview (total)"
        Me.chkChartOverview.UseVisualStyleBackColor = True
        '
        'chkChartIncome
        '
        Me.chkChartIncome.AutoSize = True
        Me.chkChartIncome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChartIncome.Location = New System.Drawing.Point(17, 53)
        Me.chkChartIncome.Name = "chkChartIncome"
        Me.chkChartIncome.Size = New System.Drawing.Size(61, 17)
        Me.chkChartIncome.TabIndex = 0
        Me.chkChartIncome.Text = "Income"
        Me.chkChartIncome.UseVisualStyleBackColor = True
        '
        'pdlPrintMain
        '
        Me.pdlPrintMain.Document = Me.pdcPrintMain
        Me.pdlPrintMain.UseEXDialog = True
        '
        'pdcPrintMain
        '
        '
        'frmPrintMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(325, 466)
        Me.Controls.Add(Me.grpCharts)
        Me.Controls.Add(Me.grpTables)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.cmbTimeFrame)
        Me.Controls.Add(Me.dtpEnd)
        Me.Controls.Add(Me.dtpStart)
        Me.Controls.Add(Me.lblTimeFrame)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPrintMain"
        Me.Text = "Print..."
        Me.grpTables.ResumeLayout(False)
        Me.grpTables.PerformLayout()
        Me.grpCharts.ResumeLayout(False)
        Me.grpCharts.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTimeFrame As System.Windows.Forms.Label
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbTimeFrame As System.Windows.Forms.ComboBox
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents grpTables As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTableSort As System.Windows.Forms.ComboBox
    Friend WithEvents chkTableAllItems As System.Windows.Forms.CheckBox
    Friend WithEvents chkTableSummary As System.Windows.Forms.CheckBox
    Friend WithEvents grpCharts As System.Windows.Forms.GroupBox
    Friend WithEvents pdlPrintMain As System.Windows.Forms.PrintDialog
    Friend WithEvents pdcPrintMain As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents lblFontValue As System.Windows.Forms.Label
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents fdlPrintMain As System.Windows.Forms.FontDialog
    Friend WithEvents chkGridLines As System.Windows.Forms.CheckBox
    Friend WithEvents rdbPieChart As System.Windows.Forms.RadioButton
    Friend WithEvents chkChartDistribution As System.Windows.Forms.CheckBox
    Friend WithEvents chkChartExpAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkChartExpVar As System.Windows.Forms.CheckBox
    Friend WithEvents chkChartExpFix As System.Windows.Forms.CheckBox
    Friend WithEvents chkChartIncome As System.Windows.Forms.CheckBox
    Friend WithEvents rdbColChart As System.Windows.Forms.RadioButton
    Friend WithEvents chkChartOverviewMonth As System.Windows.Forms.CheckBox
    Friend WithEvents chkChartOverview As System.Windows.Forms.CheckBox
    Friend WithEvents chkChartDevelopment As System.Windows.Forms.CheckBox
End Class
