' Lets the user choose a date range, tables and charts, then prints a multi-page evaluation report
' through pdcPrintMain. Every date change, whether from the combo box, Enter in its text or either
' date picker, ends in Update_PrintChartData, which rebuilds the per-range tables, sums and
' name/amount arrays held in fields. pdcPrintMain_PrintPage runs once per page and works through
' the sections in a fixed order, each guarded by a PartPrintFinished flag. Y_Start, Index_Row and
' Index_Tab carry the drawing position from one page to the next. Load restores the choices from
' MainOptions, and FormClosed writes them back, whether the form closes by Print or Cancel.
Imports System.Drawing.Printing
Public Class frmPrintMain
    ''' <summary>
    ''' Six tooltips, created fresh in SetLanguagePrintMain; tooltip 1 is shared by both date
    ''' pickers, so index 1 carries two texts.
    ''' </summary>
    Private ttpButtons() As ToolTip
    ''' <summary>
    ''' Load copies this value into dtpStart; every automatic or manual date change writes it back,
    ''' and all the evaluation and chart calls read it as the lower bound.
    ''' </summary>
    Public Property StartDate As DateTime 'Start date for Time interval for data on chart
    Public Property EndDate As DateTime 'End date for Time interval for data on chart
    Public Property TimeFrame As String 'Time interval for data on chart
    ''' <summary>
    ''' Load, the combo handlers and KeyPress set this False while they assign the pickers in code,
    ''' so the ValueChanged handlers skip that change instead of relabelling the range as user
    ''' defined and recomputing.
    ''' </summary>
    Private ManualDateChange As Boolean 'Flag for start and end date to change manually or automatically
    Private TableViewEvalInc As DataTable 'Datatable containing summed amounts for income, distributed in main categories and sorted descending
    Private TableViewEvalExpFix As DataTable 'Datatable containing summed amounts for fix expenses, distributed in main categories and sorted descending
    Private TableViewEvalExpVar As DataTable 'Datatable containing summed amounts for variable expenses, distributed in main categories and sorted descending
    Private TableExpAll As DataTable 'Table containing all expenses (fixed and variable)
    Private TableViewEvalExpAll As DataTable 'Datatable containing summed amounts for expenses, distributed in main categories and sorted descending
    Private TableMonthlyDistrInc As DataTable 'Datatable containing income distributed over months identically to overview
    Private TableMonthlyDistrExpFix As DataTable 'Datatable containing fix expenses distributed over months identically to overview
    Private TableMonthlyDistrExpVar As DataTable 'Datatable containing variable expenses distributed over months identically to overview
    Private TableMonthlyDistrExpAll As DataTable 'Datatable containing all expenses distributed over months identically to overview
    Private TableDevelopmentInc() As DataTable 'Datatable containing summed amounts per month in specified time interval for main categories of incomes
    Private TableDevelopmentExpFix() As DataTable 'Datatable containing summed amounts per month in specified time interval for main categories of fixed expenses
    Private TableDevelopmentExpVar() As DataTable 'Datatable containing summed amounts per month in specified time interval for main categories of variable expenses
    Private TableDevelopmentExpAll() As DataTable 'Datatable containing summed amounts per month in specified time interval for main categories of all expenses
    ''' <summary>
    ''' The Sum_Name, Sum_Amount and Sum_Show arrays of one category are read together by index;
    ''' Print_TabSummary copies a category only when its name and amount arrays have the same upper
    ''' bound.
    ''' </summary>
    Private Sum_NameInc() As String 'Used to hold summed amounts per subcategory, (name)
    Private Sum_NameExpFix() As String 'Used to hold summed amounts per subcategory, (name)
    Private Sum_NameExpVar() As String 'Used to hold summed amounts per subcategory, (name)
    Private Sum_NameExpAll() As String 'Used to hold summed amounts per subcategory, (name)
    Private Sum_AmountInc() As Double 'Used to hold summed amounts per subcategory, (amounts)
    Private Sum_AmountExpFix() As Double 'Used to hold summed amounts per subcategory, (amounts)
    Private Sum_AmountExpVar() As Double 'Used to hold summed amounts per subcategory, (amounts)
    Private Sum_AmountExpAll() As Double 'Used to hold summed amounts per subcategory, (amounts)
    Private Sum_ShowInc() As Boolean 'Used to display if entry is to be displayed in pie chart or summed into 'Other'
    Private Sum_ShowExpFix() As Boolean 'Used to display if entry is to be displayed in pie chart or summed into 'Other'
    Private Sum_ShowExpVar() As Boolean 'Used to display if entry is to be displayed in pie chart or summed into 'Other'
    Private Sum_ShowExpAll() As Boolean 'Used to display if entry is to be displayed in pie chart or summed into 'Other'
    ''' <summary>
    ''' Print_OverView prints the error text in place of any of these sums that is -1 or below, so
    ''' that range acts as an invalid marker.
    ''' </summary>
    Private EvalSumInc As Double 'Used to hold summed amounts for incomes for specified time interval
    Private EvalSumExpFix As Double 'Used to hold summed amounts for fixed expenses for specified time interval
    Private EvalSumExpVar As Double 'Used to hold summed amounts for variable expenses for specified time interval
    Private EvalSumExpAll As Double 'Used to hold summed amounts for all expenses for specified time interval
    ''' <summary>
    ''' Recomputed from DefaultPageSettings at the start of every page, with width and height
    ''' swapped for landscape.
    ''' </summary>
    Private PrintWidth As Single 'Absolute printing width on page
    Private PrintHeight As Single 'Absolute printing height on page
    Private PrintBorderLeft As Single 'Absolute border left of page
    Private PrintBorderRight As Single 'Absolute border right of page
    Private PrintBorderTop As Single 'Absolute border top of page
    Private PrintBorderBottom As Single 'Absolute border bottom of page
    Private PrintLineSpacingNormal As Single 'Line spacing for single line text (normal font) in absolute point units [1/72 inch]
    Private PrintLineSpacingNormal_Bold As Single 'Line spacing for single line text (bold font) in absolute point units [1/72 inch]
    ''' <summary>
    ''' Each frame starts as a 1 by 1 placeholder and is rebuilt on every page; Rectangle stores
    ''' integers, so the Single values assigned in PrintPage are converted to whole numbers.
    ''' </summary>
    Private PrintFrame_Head As Rectangle = New Rectangle(1, 1, 1, 1) 'Frame for heading of overview
    Private PrintFrame_Overview As Rectangle = New Rectangle(1, 1, 1, 1) 'Frame for overview to show
    Private PrintFrame_TablePage1 As Rectangle = New Rectangle(1, 1, 1, 1) 'Frame for table page 1 showing tables and charts
    Private PrintFrame_TablePageX As Rectangle = New Rectangle(1, 1, 1, 1) 'Frame for table page 2++ showing tables and charts
    ''' <summary>
    ''' Line spacing is this factor times the height of "X" in the font: an "X" height of 15 gives
    ''' 18.
    ''' </summary>
    Private RelLineSpacing As Single = 1.2 'Relative value for spacing between single-spaced lines
    ''' <summary>
    ''' The head bar height is this factor times the single-line height: 1.3 × 18 gives 23.4 before
    ''' conversion to an integer rectangle.
    ''' </summary>
    Private RelHeadHeight As Single = 1.3 'Relative value for height of head bar compared with single-lined text
    ''' <summary>
    ''' These defaults are replaced in Load from MainOptions. Determine_Font then derives the bold,
    ''' big and small variants from PrintFont, so only PrintFont is set directly.
    ''' </summary>
    Private PrintFont As Font = New Font("Arial", 9.75, FontStyle.Regular) 'Font chosen for printing-out
    Private PrintFont_Bold As Font = New Font("Arial", 9.75, FontStyle.Bold) 'Bold font chosen for printing out
    Private PrintFontBig As Font = New Font("Arial", 12, FontStyle.Regular) 'Font used for printing in bigger font size
    Private PrintFontBig_Bold As Font = New Font("Arial", 12, FontStyle.Bold) 'Bold Font used for printing in bigger font size
    Private PrintFontSmall As Font = New Font("Arial", 8, FontStyle.Regular) 'Font used for printing in smaller font size
    ''' <summary>
    ''' Zero-based page counter, printed as Page + 1. Print_OverView and the page-0 heading in
    ''' Print_TabSummary depend on it being 0 on the first page, and it is reset to 0 after the last
    ''' page.
    ''' </summary>
    Private Page As Single = 0 'Counter for pages
    ''' <summary>
    ''' Filled on every page in PrintPage and indexed by Index_Tab: 0 income, 1 fixed expenses, 2
    ''' variable expenses.
    ''' </summary>
    Private TabName_Deutsch(2) As String 'Names of tabs in 'tabControl' for printing in main view
    Private TabName_English(2) As String 'Names of tabs in 'tabControl' for printing in main view
    Private TabName_Espanol(2) As String 'Names of tabs in 'tabControl' for printing
    ''' <summary>
    ''' Sections print in the order of these flags. A section starts only when every earlier flag is
    ''' True. A section that is not selected sets its flag True at once, and the job ends only when
    ''' all twelve are True.
    ''' </summary>
    Private PartPrintFinished_TabSummary As Boolean = False 'Flag for status of print-out of table 'Summary'
    Private PartPrintFinished_TabTotal As Boolean = False 'Flag for status of print-out of table 'All Items'
    Private PartPrintFinished_GraphOvervTotal As Boolean = False 'Flag for status of print-out of table 'Total'
    Private PartPrintFinished_GraphOvervTotalMonthly As Boolean = False 'Flag for status of print-out of table 'Total (monthly)'
    Private PartPrintFinished_GraphIncome As Boolean = False 'Flag for status of print-out of table 'Income - Distribution'
    Private PartPrintFinished_GraphExpFix As Boolean = False 'Flag for status of print-out of table 'Fixed Expenses - Distribution'
    Private PartPrintFinished_GraphExpVar As Boolean = False 'Flag for status of print-out of table 'Variable Expenses - Distribution'
    Private PartPrintFinished_GraphExpAll As Boolean = False 'Flag for status of print-out of table 'All Expenses - Distribution'
    Private PartPrintFinished_GraphIncomeDev As Boolean = False 'Flag for status of print-out of table 'Income - Development'
    Private PartPrintFinished_GraphExpFixDev As Boolean = False 'Flag for status of print-out of table 'Fixed Expenses - Development'
    Private PartPrintFinished_GraphExpVarDev As Boolean = False 'Flag for status of print-out of table 'Variable Expenses - Development'
    Private PartPrintFinished_GraphExpAllDev As Boolean = False 'Flag for status of print-out of table 'All Expenses - Development'
    Private PrintColumnWidth(4) As Single 'For printing table, column width used to print bar chart (and overview)
    ''' <summary>
    ''' Resized in PrintPage to five or six entries; Print_TabTotal reads the upper bound to decide
    ''' whether the remarks column is printed. Both layouts add up to the full table width:
    ''' 0.25+0.2+0.2+0.1+0.15+0.1 = 1.0 and 0.25+0.25+0.2+0.15+0.15 = 1.0.
    ''' </summary>
    Private PrintColumnWidthTable(5) As Single 'For printing table, column width used to print 'All Items'-table
    Private X_Start As Single 'Used to hold x-coordinate of start point of each chart type for page break
    ''' <summary>
    ''' Running vertical cursor shared by all sections. It survives between PrintPage calls, so
    ''' where one section stops sets where the next one starts.
    ''' </summary>
    Private Y_Start As Single 'Used to hold y-coordinate of start point of each chart type for page break
    ''' <summary>
    ''' Resume point for Print_TabSummary and Print_TabTotal across pages. Index_Tab picks one of
    ''' the three categories and Index_Row is the next row to print within it.
    ''' </summary>
    Private Index_Row As Integer 'Index to print items within a table per page
    Private Index_Tab As Integer 'Index to indicate which table to print

    ''' <summary>
    ''' SetLanguagePrintMain must run first: it fills the cmbTimeFrame and cmbTableSort item lists
    ''' that the SelectedIndex assignments below rely on.
    ''' </summary>
    Private Sub frmPrintMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetLanguagePrintMain()
        cmbTimeFrame.Text = TimeFrame
        ' The pickers are set with the flag off, so their ValueChanged handlers neither mark the
        ' range as user defined nor recompute.
        ManualDateChange = False
        dtpStart.Value = StartDate
        dtpEnd.Value = EndDate
        ManualDateChange = True
        chkTableSummary.Checked = MainOptions.PrintTableSummary
        ' Setting Checked fires chkTableAllItems_CheckedChanged, which sets the sort index to 0;
        ' the branch below then sets the saved index, or clears and disables the combo when All
        ' Items is off.
        chkTableAllItems.Checked = MainOptions.PrintTableAllItems
        If chkTableAllItems.Checked Then
            cmbTableSort.SelectedIndex = MainOptions.PrintTableAllItemsSort
            cmbTableSort.Enabled = True
        Else
            cmbTableSort.SelectedIndex = -1
            cmbTableSort.Enabled = False
        End If
        chkGridLines.Checked = MainOptions.PrintGridLines
        chkChartOverview.Checked = MainOptions.PrintGraphOverviewTotal
        chkChartOverviewMonth.Checked = MainOptions.PrintGraphOverviewMonthly
        ' Each category assignment fires its CheckedChanged handler, which may tick Distribution;
        ' the two lines after the categories then overwrite both chart types with the saved
        ' values.
        chkChartIncome.Checked = MainOptions.PrintGraphDistrInc
        chkChartExpFix.Checked = MainOptions.PrintGraphDistrExpFix
        chkChartExpVar.Checked = MainOptions.PrintGraphDistrExpVar
        chkChartExpAll.Checked = MainOptions.PrintGraphDistrExpAll
        chkChartDistribution.Checked = MainOptions.PrintGraphDistribution
        chkChartDevelopment.Checked = MainOptions.PrintGraphDevelopment
        ' Exactly one radio button ends up checked; the saved Boolean picks pie when True and
        ' column otherwise.
        If MainOptions.PrintGraphDistrPieChart Then
            rdbPieChart.Checked = True
            rdbColChart.Checked = False
        Else
            rdbPieChart.Checked = False
            rdbColChart.Checked = True
        End If
        ' The chart-type radio buttons are usable only while Distribution is ticked, the same rule
        ' chkChartDistribution_CheckedChanged keeps later.
        rdbPieChart.Enabled = chkChartDistribution.Checked
        rdbColChart.Enabled = chkChartDistribution.Checked
        ' With no category ticked, both chart types are cleared, matching what the category
        ' handlers do when the last category is unticked.
        If Not chkChartIncome.Checked And Not chkChartExpFix.Checked And Not chkChartExpVar.Checked And Not chkChartExpAll.Checked Then
            chkChartDistribution.Checked = False
            chkChartDevelopment.Checked = False
        End If

        ' Builds all evaluation data for the loaded StartDate and EndDate before anything can be
        ' printed.
        Update_PrintChartData()

        'Font for printing
        Try
            ' Bold and Italic alone are kept. Every other stored style, including combined values
            ' such as bold plus italic, falls back to Regular. If creating the font throws, Arial
            ' 9.75 Regular is used.
            If MainOptions.PrintFontStyle = FontStyle.Regular Then
                PrintFont = New Font(MainOptions.PrintFontName, MainOptions.PrintFontSize, FontStyle.Regular)
            ElseIf MainOptions.PrintFontStyle = FontStyle.Bold Then
                PrintFont = New Font(MainOptions.PrintFontName, MainOptions.PrintFontSize, FontStyle.Bold)
            ElseIf MainOptions.PrintFontStyle = FontStyle.Italic Then
                PrintFont = New Font(MainOptions.PrintFontName, MainOptions.PrintFontSize, FontStyle.Italic)
            Else
                PrintFont = New Font(MainOptions.PrintFontName, MainOptions.PrintFontSize, FontStyle.Regular)
            End If
        Catch ex As Exception
            PrintFont = New Font("Arial", 9.75, FontStyle.Regular)
        End Try
        ' Rebuilds the derived fonts and the font label from the PrintFont just chosen.
        Determine_Font()
        'Full version Ad
        SetFullVersion_MainPrint()
    End Sub

    Private Sub frmPrintMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, including after Print and Cancel, so the current choices are always
        ' kept as the new defaults.
        MainOptions.PrintTableSummary = chkTableSummary.Checked
        MainOptions.PrintTableAllItems = chkTableAllItems.Checked
        ' A cleared sort combo (index -1, All Items off) is stored as 0, the "as in main view"
        ' entry.
        If cmbTableSort.SelectedIndex > -1 Then
            MainOptions.PrintTableAllItemsSort = cmbTableSort.SelectedIndex
        Else
            MainOptions.PrintTableAllItemsSort = 0
        End If
        MainOptions.PrintGridLines = chkGridLines.Checked
        ' The stored font is whatever PrintFont holds now, possibly chosen in the font dialog.
        MainOptions.PrintFontName = PrintFont.Name
        MainOptions.PrintFontSize = PrintFont.Size
        MainOptions.PrintFontStyle = PrintFont.Style
        MainOptions.PrintGraphOverviewTotal = chkChartOverview.Checked
        MainOptions.PrintGraphOverviewMonthly = chkChartOverviewMonth.Checked
        MainOptions.PrintGraphDistrInc = chkChartIncome.Checked
        MainOptions.PrintGraphDistrExpFix = chkChartExpFix.Checked
        MainOptions.PrintGraphDistrExpVar = chkChartExpVar.Checked
        MainOptions.PrintGraphDistrExpAll = chkChartExpAll.Checked
        MainOptions.PrintGraphDistribution = chkChartDistribution.Checked
        MainOptions.PrintGraphDevelopment = chkChartDevelopment.Checked
        MainOptions.PrintGraphDistrPieChart = rdbPieChart.Checked
    End Sub

    ''' <summary>
    ''' Tests whether the form-level click point lies inside grpCharts' bounds. That happens only
    ''' outside the store build and only without the full version; after the dialog closes,
    ''' SetFullVersion_MainPrint re-evaluates whether the chart group is enabled.
    ''' </summary>
    Private Sub frmPrintMain_Click(sender As Object, e As MouseEventArgs) Handles Me.Click
        Dim frmFullVersionAd As New frmFullVersionAd
        If Not WinStore Then
            If MainOptions.FullVersion = False Then
                If e.X >= grpCharts.Left And e.X <= grpCharts.Right And e.Y >= grpCharts.Top And e.Y <= grpCharts.Bottom Then
                    frmFullVersionAd.FunctionName = "Print"
                    frmFullVersionAd.ShowDialog()
                    SetFullVersion_MainPrint()
                End If
            End If
        End If
    End Sub

    Private Sub cmbTimeFrame_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTimeFrame.SelectedIndexChanged
        ' Indexes 0 to 4 map to the interval codes "d", "w", "m", "y" and "a", each with modifier
        ' 1, in the same order as the items added in SetLanguagePrintMain; any other state, such
        ' as -1, uses "m".
        If cmbTimeFrame.SelectedIndex > -1 Then 'Predefined time frame has been selected
            If cmbTimeFrame.SelectedIndex = 0 Then 'Day
                Determine_StartEndDate(StartDate, EndDate, 1, "d")
            ElseIf cmbTimeFrame.SelectedIndex = 1 Then 'Week
                Determine_StartEndDate(StartDate, EndDate, 1, "w")
            ElseIf cmbTimeFrame.SelectedIndex = 2 Then 'Month
                Determine_StartEndDate(StartDate, EndDate, 1, "m")
            ElseIf cmbTimeFrame.SelectedIndex = 3 Then 'Year
                Determine_StartEndDate(StartDate, EndDate, 1, "y")
            ElseIf cmbTimeFrame.SelectedIndex = 4 Then 'Whole database
                Determine_StartEndDate(StartDate, EndDate, 1, "a")
            End If
        Else
            Determine_StartEndDate(StartDate, EndDate, 1, "m")
        End If
        'Update the graph data
        Update_PrintChartData()
        ManualDateChange = False
        dtpStart.Value = StartDate
        dtpEnd.Value = EndDate
        ManualDateChange = True
    End Sub

    Private Sub cmbTimeFrame_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbTimeFrame.KeyPress
        Dim UserInput As String = ""
        Dim SuggestedTF As String = ""
        Dim PredefinedTFIndex As Integer = -1
        Dim Modifier As Integer = -1
        Dim Interval As String = ""

        ' Only Enter (character 13) is handled; other keys type into the combo as usual.
        If e.KeyChar = Chr(13) Then
            UserInput = cmbTimeFrame.Text
            ' The three variables are read after the call, starting from -1, -1 and "", so those
            ' starting values mean "nothing found" for the checks below.
            SuggestedTF = Suggest_TimeFrame(UserInput, PredefinedTFIndex, Modifier, Interval)
            If SuggestedTF <> "" Then
                cmbTimeFrame.Text = SuggestedTF
                ' A predefined match 0 to 4 is selected; if the index changes,
                ' SelectedIndexChanged computes the dates. A match of 5 or more clears the
                ' selection instead.
                If PredefinedTFIndex > -1 Then
                    If PredefinedTFIndex < 5 Then
                        cmbTimeFrame.SelectedIndex = PredefinedTFIndex
                    Else
                        cmbTimeFrame.SelectedIndex = -1
                    End If
                Else
                    ' Without a predefined match, a modifier of 0 or more with a non-empty
                    ' interval computes the dates directly; otherwise the dates stay as they were.
                    If Modifier > -1 And Interval <> "" Then
                        Determine_StartEndDate(StartDate, EndDate, Modifier, Interval)
                    End If
                End If
            End If
            ' Keeps the text highlighted so the next typed entry replaces it.
            cmbTimeFrame.SelectAll()
            'Update the graph data
            Update_PrintChartData()
            ManualDateChange = False
            dtpStart.Value = StartDate
            dtpEnd.Value = EndDate
            ManualDateChange = True
        End If
    End Sub

    Private Sub dtpStart_ValueChanged(sender As Object, e As EventArgs) Handles dtpStart.ValueChanged
        ' Only real user edits get here; code-driven assignments run with the flag off.
        If ManualDateChange Then
            If dtpStart.Value <> StartDate Then
                ' German shows the German label; every other language, Spanish included, shows the
                ' English one.
                Select Case MainOptions.Language
                    Case "Deutsch"
                        cmbTimeFrame.Text = "benutzerdefiniert..."
                    Case "English"
                        cmbTimeFrame.Text = "user defined..."
                    Case Else
                        cmbTimeFrame.Text = "user defined..."
                End Select
                ' Moving the start past the end drags the end along. Example: start moved to the
                ' 10th with end on the 5th sets the end to the 10th, which fires
                ' dtpEnd_ValueChanged while the flag is on and recomputes there too.
                If dtpStart.Value > dtpEnd.Value Then
                    dtpEnd.Value = dtpStart.Value
                End If
                ' Both fields are read back from the pickers, so an end date moved above is stored
                ' as well.
                StartDate = dtpStart.Value
                EndDate = dtpEnd.Value
                'Update the graph data
                Update_PrintChartData()
            End If
        End If
    End Sub

    Private Sub dtpEnd_ValueChanged(sender As Object, e As EventArgs) Handles dtpEnd.ValueChanged
        If ManualDateChange Then
            ' Mirror of the start handler: the end date is compared with EndDate so only an actual
            ' change triggers the work.
            If dtpEnd.Value <> EndDate Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        cmbTimeFrame.Text = "benutzerdefiniert..."
                    Case "English"
                        cmbTimeFrame.Text = "user defined..."
                    Case Else
                        cmbTimeFrame.Text = "user defined..."
                End Select
                ' Moving the end before the start drags the start back to the end date.
                If dtpStart.Value > dtpEnd.Value Then
                    dtpStart.Value = dtpEnd.Value
                End If
                StartDate = dtpStart.Value
                EndDate = dtpEnd.Value
                'Update the graph data
                Update_PrintChartData()
            End If
        End If
    End Sub

    Private Sub chkTableAllItems_CheckedChanged(sender As Object, e As EventArgs) Handles chkTableAllItems.CheckedChanged
        ' Ticking All Items resets the sort to index 0, "as in main view", instead of restoring an
        ' earlier choice.
        If chkTableAllItems.Checked Then 'Activate combobox for sorting
            cmbTableSort.SelectedIndex = 0
            cmbTableSort.Enabled = True
        Else
            cmbTableSort.SelectedIndex = -1
            cmbTableSort.Enabled = False
        End If
    End Sub

    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click
        ' The dialog opens on the current PrintFont. MinSize 8 keeps PrintFontSmall, which is two
        ' points smaller, at 6 points or more; MaxSize 14 caps PrintFontBig at 16.
        fdlPrintMain.Font = PrintFont
        fdlPrintMain.MaxSize = 14
        fdlPrintMain.MinSize = 8
        fdlPrintMain.ShowEffects = False
        fdlPrintMain.AllowVerticalFonts = False
        fdlPrintMain.ShowApply = False
        fdlPrintMain.ShowColor = False
        fdlPrintMain.AllowScriptChange = False
        fdlPrintMain.FontMustExist = True
        fdlPrintMain.ShowDialog()
        ' The dialog's font is read back however the dialog was closed.
        PrintFont = fdlPrintMain.Font
        Determine_Font()
    End Sub

    ''' <summary>
    ''' The four category handlers keep one rule. Ticking a category while neither chart type is
    ''' ticked ticks Distribution. Unticking the last remaining category clears both Distribution
    ''' and Development.
    ''' </summary>
    Private Sub chkChartIncome_CheckedChanged(sender As Object, e As EventArgs) Handles chkChartIncome.CheckedChanged
        If chkChartIncome.Checked Then
            If Not chkChartDistribution.Checked And Not chkChartDevelopment.Checked Then
                ' This assignment fires chkChartDistribution_CheckedChanged, which enables the
                ' chart-type radio buttons.
                chkChartDistribution.Checked = True
            End If
        Else
            If Not chkChartIncome.Checked And Not chkChartExpFix.Checked And Not chkChartExpVar.Checked And Not chkChartExpAll.Checked Then
                chkChartDistribution.Checked = False
                chkChartDevelopment.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as chkChartIncome_CheckedChanged, for fixed expenses.
    ''' </summary>
    Private Sub chkChartExpFix_CheckedChanged(sender As Object, e As EventArgs) Handles chkChartExpFix.CheckedChanged
        If chkChartExpFix.Checked Then
            If Not chkChartDistribution.Checked And Not chkChartDevelopment.Checked Then
                chkChartDistribution.Checked = True
            End If
        Else
            If Not chkChartIncome.Checked And Not chkChartExpFix.Checked And Not chkChartExpVar.Checked And Not chkChartExpAll.Checked Then
                chkChartDistribution.Checked = False
                chkChartDevelopment.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as chkChartIncome_CheckedChanged, for variable expenses.
    ''' </summary>
    Private Sub chkChartExpVar_CheckedChanged(sender As Object, e As EventArgs) Handles chkChartExpVar.CheckedChanged
        If chkChartExpVar.Checked Then
            If Not chkChartDistribution.Checked And Not chkChartDevelopment.Checked Then
                chkChartDistribution.Checked = True
            End If
        Else
            If Not chkChartIncome.Checked And Not chkChartExpFix.Checked And Not chkChartExpVar.Checked And Not chkChartExpAll.Checked Then
                chkChartDistribution.Checked = False
                chkChartDevelopment.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as chkChartIncome_CheckedChanged, for all expenses.
    ''' </summary>
    Private Sub chkChartExpAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkChartExpAll.CheckedChanged
        If chkChartExpAll.Checked Then
            If Not chkChartDistribution.Checked And Not chkChartDevelopment.Checked Then
                chkChartDistribution.Checked = True
            End If
        Else
            If Not chkChartIncome.Checked And Not chkChartExpFix.Checked And Not chkChartExpVar.Checked And Not chkChartExpAll.Checked Then
                chkChartDistribution.Checked = False
                chkChartDevelopment.Checked = False
            End If
        End If
    End Sub

    Private Sub chkChartDistribution_CheckedChanged(sender As Object, e As EventArgs) Handles chkChartDistribution.CheckedChanged
        ' Pie or column only applies to distribution charts, so the radio buttons follow that box.
        rdbPieChart.Enabled = chkChartDistribution.Checked
        rdbColChart.Enabled = chkChartDistribution.Checked
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' FormClosed still runs, so even a cancelled dialog saves the current choices.
        Me.Close()
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Tables count whenever ticked. Charts count only when also Enabled: a disabled grpCharts
        ' makes its child boxes report Enabled False, and chkChartOverviewMonth is disabled for
        ' ranges within one month.
        If chkTableSummary.Checked Or chkTableAllItems.Checked Or (chkChartOverview.Enabled And chkChartOverview.Checked) Or (chkChartOverviewMonth.Enabled And chkChartOverviewMonth.Checked) Or (chkChartIncome.Enabled And chkChartIncome.Checked) Or (chkChartExpFix.Enabled And chkChartExpFix.Checked) Or (chkChartExpVar.Enabled And chkChartExpVar.Checked) Or (chkChartExpAll.Enabled And chkChartExpAll.Checked) Then
            ' Data presence is judged only by the income, fixed and variable views; the
            ' all-expenses data is built from the fixed and variable data.
            If TableViewEvalInc.Rows.Count > 0 Or TableViewEvalExpFix.Rows.Count > 0 Or TableViewEvalExpVar.Rows.Count > 0 Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        pdcPrintMain.DocumentName = "Haushaltsbuch_Auswertung_"
                    Case "English"
                        pdcPrintMain.DocumentName = "Household_Accounting_Book_Evaluation_"
                    Case "Espanol"
                        pdcPrintMain.DocumentName = "Household_Accounting_Book_Evaluación_"
                    Case Else
                        pdcPrintMain.DocumentName = "Household_Accounting_Book_Evaluation_"
                End Select
                ' Appends today's date as year, two-digit month and two-digit day: month 3, day 5
                ' gives the suffix "0305" after the year.
                pdcPrintMain.DocumentName = pdcPrintMain.DocumentName & CStr(Today.Year) & Format(Today.Month, "00") & Format(Today.Day, "00")
                pdlPrintMain.Document = pdcPrintMain
                ' The job starts only when the printer dialog returns OK; the form closes in both
                ' cases, which also saves the options.
                If pdlPrintMain.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    pdcPrintMain.Print()
                End If
                Me.Close()
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Es sind keine Daten für den Ausdruck vorhanden.", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("There is no data for the print out!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "Espanol"
                        MsgBox("No hay datos para imprimir!", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("There is no data for the print out!", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            End If
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Bitte wӓhlen Sie mindestens eine Druckoption aus!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "English"
                    MsgBox("Please select at least one print item!", MsgBoxStyle.OkOnly, MsgTitle)
                Case "Espanol"
                    MsgBox("Favor seleccionar al menos un elemento!", MsgBoxStyle.OkOnly, MsgTitle)
                Case Else
                    MsgBox("Please select at least one print item!", MsgBoxStyle.OkOnly, MsgTitle)
            End Select
        End If
    End Sub

    Private Sub SetLanguagePrintMain()
        Dim i As Integer
        ' Six tooltips (indexes 0 to 5) are created on every call; earlier ones are not reused.
        ReDim ttpButtons(5)
        For i = 0 To UBound(ttpButtons)
            ttpButtons(i) = New ToolTip
        Next
        ' Three branches: German, English and Case Else. The Else branch repeats the English
        ' texts, so Spanish and any other language get English labels here.
        Select Case MainOptions.Language
            Case "Deutsch"
                'This form
                Me.Text = "Drucken..."
                'Tooltip
                ttpButtons(0).SetToolTip(cmbTimeFrame, "Wählen Sie das Zeitintervall für den Ausdruck...")
                ttpButtons(1).SetToolTip(dtpStart, "Oder...wählen Sie Start- und Enddatum separat...")
                ttpButtons(1).SetToolTip(dtpEnd, "Oder...wählen Sie Start- und Enddatum separat...")
                ttpButtons(2).SetToolTip(cmbTableSort, "Sortiert nach...")
                ttpButtons(3).SetToolTip(btnPrint, "An Drucker senden...")
                ttpButtons(4).SetToolTip(chkTableSummary, "Eine Tabelle in der alle 'Hauptkategorien' zusammengefasst sind...")
                ttpButtons(5).SetToolTip(chkTableAllItems, "Tabelle mit allen Einträgen...")
                'cmbTimeFrame
                cmbTimeFrame.Items.Clear()
                cmbTimeFrame.Items.Add("gewählter Tag...")
                cmbTimeFrame.Items.Add("gewählte Woche...")
                cmbTimeFrame.Items.Add("gewählter Monat...")
                cmbTimeFrame.Items.Add("gewähltes Jahr...")
                cmbTimeFrame.Items.Add("alle Daten...")
                lblTimeFrame.Text = "Zeitraum"
                lblStartDate.Text = "Startdatum"
                lblEndDate.Text = "Enddatum"
                'Tab tables
                grpTables.Text = "Tabellen..."
                chkTableSummary.Text = "Zusammenfassung der Kategorien"
                chkTableAllItems.Text = "Alle Einträge"
                ' The order must stay main view, date, category, amount: Print_TabTotal chooses
                ' the sort by index 0 to 3 in that order.
                cmbTableSort.Items.Clear()
                cmbTableSort.Items.Add("wie in Tabellenansicht...")
                cmbTableSort.Items.Add("nach Datum...")
                cmbTableSort.Items.Add("nach Kategorie...")
                cmbTableSort.Items.Add("nach Betrag...")
                lblFont.Text = "Schriftart"
                chkGridLines.Text = "Gitternetz"
                'Tab charts
                grpCharts.Text = "Diagramme..."
                'ChartTotal
                chkChartOverview.Text = "Übersicht"
                chkChartOverviewMonth.Text = "Übersicht (monatlich)"
                'PieCharts
                chkChartIncome.Text = "Einkommen"
                chkChartExpFix.Text = "Fixe Ausgaben"
                chkChartExpVar.Text = "Variable Ausgaben"
                chkChartExpAll.Text = "Alle Ausgaben"
                rdbColChart.Text = "Säulendiagramm"
                rdbPieChart.Text = "Tortendiagramm"
                chkChartDistribution.Text = "Verteilung"
                chkChartDevelopment.Text = "Entwicklung"
                'Buttons
                btnCancel.Text = "Abbrechen"
                btnPrint.Text = "Drucken"
            Case "English"
                'This form
                Me.Text = "Print..."
                'Tooltip
                ttpButtons(0).SetToolTip(cmbTimeFrame, "Select the time interval for your print-out...")
                ttpButtons(1).SetToolTip(dtpStart, "Or...select start and end date separately...")
                ttpButtons(1).SetToolTip(dtpEnd, "Or...select start and end date separately...")
                ttpButtons(2).SetToolTip(cmbTableSort, "Sorted per...")
                ttpButtons(3).SetToolTip(btnPrint, "Send to printer...")
                ttpButtons(4).SetToolTip(chkTableSummary, "A table in which all 'Main Categories' are bundled up...")
                ttpButtons(5).SetToolTip(chkTableAllItems, "A table with all entries...")
                'cmbTimeFrame
                cmbTimeFrame.Items.Clear()
                cmbTimeFrame.Items.Add("selected day...")
                cmbTimeFrame.Items.Add("selected week...")
                cmbTimeFrame.Items.Add("selected month...")
                cmbTimeFrame.Items.Add("selected year...")
                cmbTimeFrame.Items.Add("all data...")
                lblTimeFrame.Text = "Time frame"
                lblStartDate.Text = "Start date"
                lblEndDate.Text = "End date"
                'Tab tables
                grpTables.Text = "Tables..."
                chkTableSummary.Text = "Summary of main categories"
                chkTableAllItems.Text = "All items"
                cmbTableSort.Items.Clear()
                cmbTableSort.Items.Add("as in main view...")
                cmbTableSort.Items.Add("per date...")
                cmbTableSort.Items.Add("per category...")
                cmbTableSort.Items.Add("per amount...")
                lblFont.Text = "Font"
                chkGridLines.Text = "Grid lines"
                'Tab charts
                grpCharts.Text = "Charts..."
                'ChartTotal
                chkChartOverview.Text = "Summary"
                chkChartOverviewMonth.Text = "Summary (monthly)"
                'PieCharts
                chkChartIncome.Text = "Income"
                chkChartExpFix.Text = "Fixed Expenses"
                chkChartExpVar.Text = "Variable Expenses"
                chkChartExpAll.Text = "All Expenses"
                rdbColChart.Text = "Column Chart"
                rdbPieChart.Text = "Pie Chart"
                chkChartDistribution.Text = "Distribution"
                chkChartDevelopment.Text = "Development"
                'Buttons
                btnCancel.Text = "Cancel"
                btnPrint.Text = "Print"
            Case Else
                'This form
                Me.Text = "Print..."
                'Tooltip
                ttpButtons(0).SetToolTip(cmbTimeFrame, "Select the time interval for your print-out...")
                ttpButtons(1).SetToolTip(dtpStart, "Or...select start and end date separately...")
                ttpButtons(1).SetToolTip(dtpEnd, "Or...select start and end date separately...")
                ttpButtons(2).SetToolTip(cmbTableSort, "Sorted per...")
                ttpButtons(3).SetToolTip(btnPrint, "Send to printer...")
                ttpButtons(4).SetToolTip(chkTableSummary, "A table in which all 'Main Categories' are bundled up...")
                ttpButtons(5).SetToolTip(chkTableAllItems, "A table with all entries...")
                'cmbTimeFrame
                cmbTimeFrame.Items.Clear()
                cmbTimeFrame.Items.Add("selected day...")
                cmbTimeFrame.Items.Add("selected week...")
                cmbTimeFrame.Items.Add("selected month...")
                cmbTimeFrame.Items.Add("selected year...")
                cmbTimeFrame.Items.Add("all data...")
                lblTimeFrame.Text = "Time frame"
                lblStartDate.Text = "Start date"
                lblEndDate.Text = "End date"
                'Tab tables
                grpTables.Text = "Tables..."
                chkTableSummary.Text = "Summary of main categories"
                chkTableAllItems.Text = "All items"
                cmbTableSort.Items.Clear()
                cmbTableSort.Items.Add("as in main view...")
                cmbTableSort.Items.Add("per date...")
                cmbTableSort.Items.Add("per category...")
                cmbTableSort.Items.Add("per amount...")
                lblFont.Text = "Font"
                chkGridLines.Text = "Grid lines"
                'Tab charts
                grpCharts.Text = "Charts..."
                'ChartTotal
                chkChartOverview.Text = "Summary"
                chkChartOverviewMonth.Text = "Summary (monthly)"
                'PieCharts
                chkChartIncome.Text = "Income"
                chkChartExpFix.Text = "Fixed Expenses"
                chkChartExpVar.Text = "Variable Expenses"
                chkChartExpAll.Text = "All Expenses"
                rdbColChart.Text = "Column Chart"
                rdbPieChart.Text = "Pie Chart"
                chkChartDistribution.Text = "Distribution"
                chkChartDevelopment.Text = "Development"
                'Buttons
                btnCancel.Text = "Cancel"
                btnPrint.Text = "Print"
        End Select
    End Sub

    Private Sub Determine_Font()
        ' The label previews the face and style at a fixed 8.25 points, so a large print size
        ' doesn't resize the dialog's label.
        Dim LabelFont As Font = New Font(PrintFont.Name, 8.25, PrintFont.Style)
        lblFontValue.Font = LabelFont
        Select Case MainOptions.Language
            Case "Deutsch"
                ' The text still reports the real print size next to the name.
                lblFontValue.Text = PrintFont.Name & " / Gr.: " & PrintFont.Size
            Case "English"
                lblFontValue.Text = PrintFont.Name & " / Sz.: " & PrintFont.Size
            Case Else
                lblFontValue.Text = PrintFont.Name & " / Sz.: " & PrintFont.Size
        End Select

        ' Variants are derived from PrintFont alone: a 10-point base gives bold 10, big 12, big
        ' bold 12 and small 8. The default 9.75 gives 11.75 and 7.75.
        PrintFont_Bold = New Font(PrintFont.Name, PrintFont.Size, FontStyle.Bold)
        PrintFontBig = New Font(PrintFont.Name, PrintFont.Size + 2, FontStyle.Regular)
        PrintFontBig_Bold = New Font(PrintFont.Name, PrintFont.Size + 2, FontStyle.Bold)
        PrintFontSmall = New Font(PrintFont.Name, PrintFont.Size - 2, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' True as soon as any row has a non-empty value in column index 3. Nothing or an empty table
    ''' gives False, and the first match ends the loop.
    ''' </summary>
    Private Function Remarks_In_Table(ByRef TableViewInput As DataTable) As Boolean
        Dim row_index As Integer
        Remarks_In_Table = False
        'Check if table is valid
        If Not IsNothing(TableViewInput) Then
            If TableViewInput.Rows.Count > 0 Then
                For row_index = 0 To TableViewInput.Rows.Count - 1
                    If TableViewInput.Rows(row_index).Item(3) <> "" Then
                        Remarks_In_Table = True
                        Exit For
                    End If
                Next
            End If
        End If
    End Function

    Private Sub Update_PrintChartData()
        ' A label that is never added to the form, passed to every evaluation call to receive the
        ' sum display.
        Dim ControlEvalSum As New Label

        'Create tables with data in specified time interval
        Update_Evaluation_Data(TableIncome, TableViewEvalInc, TableMonthlyDistrInc, EvalSumInc, ControlEvalSum, Sum_NameInc, Sum_AmountInc, Sum_ShowInc, StartDate, EndDate)
        Update_Evaluation_Data(TableExpFix, TableViewEvalExpFix, TableMonthlyDistrExpFix, EvalSumExpFix, ControlEvalSum, Sum_NameExpFix, Sum_AmountExpFix, Sum_ShowExpFix, StartDate, EndDate)
        Update_Evaluation_Data(TableExpVar, TableViewEvalExpVar, TableMonthlyDistrExpVar, EvalSumExpVar, ControlEvalSum, Sum_NameExpVar, Sum_AmountExpVar, Sum_ShowExpVar, StartDate, EndDate)

        'Create table with all expenses
        TableExpAll = New DataTable("ExpAll")
        TableExpAll.Columns.Add("ID") 'Column index 0
        TableExpAll.Columns.Add("Category") 'Column index 1
        TableExpAll.Columns.Add("Sub category") 'Column index 2
        TableExpAll.Columns.Add("Remarks") 'Column index 3
        TableExpAll.Columns.Add("Date") 'Column index 4
        TableExpAll.Columns.Add("Amount") 'Column index 5
        TableExpAll.Columns.Add("Currency") 'Column index 6
        TableExpAll.Columns.Item(0).DataType = GetType(System.Int64)
        TableExpAll.Columns.Item(4).DataType = GetType(System.DateTime)
        TableExpAll.Columns.Item(5).DataType = GetType(System.Double)
        ' The fixed and then the variable source tables are passed with TableExpAll as the target
        ' before that table is evaluated like the others.
        TransferTable_Int_Table_Add(TableExpFix, TableExpAll)
        TransferTable_Int_Table_Add(TableExpVar, TableExpAll)
        Update_Evaluation_Data(TableExpAll, TableViewEvalExpAll, TableMonthlyDistrExpAll, EvalSumExpAll, ControlEvalSum, Sum_NameExpAll, Sum_AmountExpAll, Sum_ShowExpAll, StartDate, EndDate)

        'Update table with development of specified time interval
        Update_Development_Data(TableViewEvalInc, TableDevelopmentInc, Sum_NameInc, StartDate, EndDate)
        Update_Development_Data(TableViewEvalExpFix, TableDevelopmentExpFix, Sum_NameExpFix, StartDate, EndDate)
        Update_Development_Data(TableViewEvalExpVar, TableDevelopmentExpVar, Sum_NameExpVar, StartDate, EndDate)
        Update_Development_Data(TableViewEvalExpAll, TableDevelopmentExpAll, Sum_NameExpAll, StartDate, EndDate)

        ' And binds tighter than Or, so this reads as "different years, or same year and different
        ' month". Examples: the 15th of one month to the 2nd of the next enables the monthly
        ' overview, while two dates in one month disable it.
        If StartDate.Year <> EndDate.Year Or StartDate.Year = EndDate.Year And StartDate.Month <> EndDate.Month Then
            chkChartOverviewMonth.Enabled = True
        Else
            chkChartOverviewMonth.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' PrintDocument calls this once per page until HasMorePages is False. Layout is recomputed
    ''' each time, while section progress lives in the class fields.
    ''' </summary>
    Private Sub pdcPrintMain_PrintPage(sender As Object, e As PrintPageEventArgs) Handles pdcPrintMain.PrintPage
        Dim Tmp As Single = 0 'Temporary variable
        Dim PrintPen As Pen = Pens.Black 'Pen used for printing shading of header
        Dim HeadText As String = "" 'Text used for print-out in Head-shading
        ' Runs before any MeasureString call on this Graphics, so every measurement below follows
        ' its settings.
        SetPrintUnits(e.Graphics)

        'Determine absolute values for printing area
        PrintWidth = pdcPrintMain.DefaultPageSettings.PaperSize.Width
        PrintHeight = pdcPrintMain.DefaultPageSettings.PaperSize.Height
        PrintBorderLeft = pdcPrintMain.DefaultPageSettings.Margins.Left
        PrintBorderRight = pdcPrintMain.DefaultPageSettings.Margins.Right
        PrintBorderTop = pdcPrintMain.DefaultPageSettings.Margins.Top
        PrintBorderBottom = pdcPrintMain.DefaultPageSettings.Margins.Bottom
        If pdcPrintMain.DefaultPageSettings.Landscape = True Then 'Turn width and height if printing in landscape format
            Tmp = PrintWidth
            PrintWidth = PrintHeight
            PrintHeight = Tmp
        End If
        'Determine absolute values for line spacing for normal-spaced lines
        PrintLineSpacingNormal_Bold = RelLineSpacing * e.Graphics.MeasureString("X", PrintFont_Bold).Height
        PrintLineSpacingNormal = RelLineSpacing * e.Graphics.MeasureString("X", PrintFont).Height
        'Determine values for print area and margins for heading, overview and different tables on page 2++
        PrintFrame_Head.X = PrintBorderLeft
        PrintFrame_Head.Y = PrintBorderTop
        PrintFrame_Head.Width = PrintWidth - PrintBorderLeft - PrintBorderRight
        PrintFrame_Head.Height = e.Graphics.MeasureString("X", PrintFontBig_Bold).Height * RelHeadHeight
        PrintFrame_Overview.X = PrintBorderLeft
        PrintFrame_Overview.Y = PrintFrame_Head.Bottom
        PrintFrame_Overview.Width = PrintFrame_Head.Width
        ' The page-0 overview box below the head is seven bold lines tall.
        PrintFrame_Overview.Height = PrintLineSpacingNormal_Bold * 7
        PrintFrame_TablePage1.X = PrintBorderLeft
        ' Tables on page 0 start 2% of the page height below the overview and stop 5% of the page
        ' height above the bottom margin.
        PrintFrame_TablePage1.Y = PrintFrame_Overview.Bottom + PrintHeight * 0.02
        PrintFrame_TablePage1.Width = PrintFrame_Head.Width
        PrintFrame_TablePage1.Height = PrintHeight - PrintFrame_Overview.Bottom - (PrintHeight * 0.02) - PrintBorderBottom - PrintHeight * 0.05
        PrintFrame_TablePageX.X = PrintBorderLeft
        ' Later pages start 2% below the head. Example: height 1100, margins 100, head 25 gives Y
        ' = 147 and height 1100−100−25−22−100−55 = 798, so the bottom is 945.
        PrintFrame_TablePageX.Y = PrintFrame_Head.Bottom + PrintHeight * 0.02
        PrintFrame_TablePageX.Width = PrintFrame_Head.Width
        PrintFrame_TablePageX.Height = PrintHeight - PrintBorderTop - PrintFrame_Head.Height - (PrintHeight * 0.02) - PrintBorderBottom - PrintHeight * 0.05
        'Determine column width
        If MainOptions.Remarks Then
            If Remarks_In_Table(TableViewEvalInc) Or Remarks_In_Table(TableViewEvalExpFix) Or Remarks_In_Table(TableViewEvalExpVar) Then
                ReDim PrintColumnWidthTable(5)
                PrintColumnWidthTable(0) = PrintFrame_TablePageX.Width * 0.25
                PrintColumnWidthTable(1) = PrintFrame_TablePageX.Width * 0.2
                PrintColumnWidthTable(2) = PrintFrame_TablePageX.Width * 0.2
                PrintColumnWidthTable(3) = PrintFrame_TablePageX.Width * 0.1
                PrintColumnWidthTable(4) = PrintFrame_TablePageX.Width * 0.15
                PrintColumnWidthTable(5) = PrintFrame_TablePageX.Width * 0.1
            Else
                ReDim PrintColumnWidthTable(4)
                PrintColumnWidthTable(0) = PrintFrame_TablePageX.Width * 0.25
                PrintColumnWidthTable(1) = PrintFrame_TablePageX.Width * 0.25
                PrintColumnWidthTable(2) = PrintFrame_TablePageX.Width * 0.2
                PrintColumnWidthTable(3) = PrintFrame_TablePageX.Width * 0.15
                PrintColumnWidthTable(4) = PrintFrame_TablePageX.Width * 0.15
            End If
        Else
            ReDim PrintColumnWidthTable(4)
            PrintColumnWidthTable(0) = PrintFrame_TablePageX.Width * 0.25
            PrintColumnWidthTable(1) = PrintFrame_TablePageX.Width * 0.25
            PrintColumnWidthTable(2) = PrintFrame_TablePageX.Width * 0.2
            PrintColumnWidthTable(3) = PrintFrame_TablePageX.Width * 0.15
            PrintColumnWidthTable(4) = PrintFrame_TablePageX.Width * 0.15
        End If

        ' Names for the category sub-headings, indexed by Index_Tab in both table printers.
        TabName_Deutsch(0) = "Einnahmen"
        TabName_Deutsch(1) = "Fixe Ausgaben"
        TabName_Deutsch(2) = "Variable Ausgaben"

        TabName_English(0) = "Income"
        TabName_English(1) = "Fixed Expenses"
        TabName_English(2) = "Variable Expenses"

        TabName_Espanol(0) = "Ingresos"
        TabName_Espanol(1) = "Gastos fijos"
        TabName_Espanol(2) = "Gastos variables"

        'Print frame for head
        e.Graphics.FillRectangle(Brushes.LightGray, PrintFrame_Head)
        e.Graphics.DrawRectangle(PrintPen, PrintFrame_Head)
        'Print head text
        Select Case MainOptions.Language
            Case "Deutsch"
                ' Concatenating the dates uses VB's culture-dependent date-to-string conversion.
                ' The page number goes 2% of the page height below TablePageX's bottom: 945 + 22 =
                ' 967 in the example above.
                HeadText = "Zusammenfassung für " & StartDate & " - " & EndDate
                e.Graphics.DrawString("Seite " & CStr(Page + 1.0), PrintFontSmall, Brushes.Black, PrintBorderLeft, PrintFrame_TablePageX.Bottom + 0.02 * PrintHeight)
            Case "English"
                HeadText = "Overview of " & StartDate & " - " & EndDate
                e.Graphics.DrawString("Page " & CStr(Page + 1.0), PrintFontSmall, Brushes.Black, PrintBorderLeft, PrintFrame_TablePageX.Bottom + 0.02 * PrintHeight)
            Case "Espanol"
                HeadText = "Vista general de " & StartDate & " - " & EndDate
                e.Graphics.DrawString("Página " & CStr(Page + 1.0), PrintFontSmall, Brushes.Black, PrintBorderLeft, PrintFrame_TablePageX.Bottom + 0.02 * PrintHeight)
            Case Else
                HeadText = "Overview of " & StartDate & " - " & EndDate
                e.Graphics.DrawString("Page " & CStr(Page + 1.0), PrintFontSmall, Brushes.Black, PrintBorderLeft, PrintFrame_TablePageX.Bottom + 0.02 * PrintHeight)
        End Select
        ' Centres the head text: x = left + width/2 − text width/2, y = top + height/2 − "X"
        ' height/2.
        e.Graphics.DrawString(HeadText, PrintFontBig_Bold, Brushes.Black, PrintFrame_Head.Left + PrintFrame_Head.Width / 2 - e.Graphics.MeasureString(HeadText, PrintFontBig_Bold).Width / 2, PrintFrame_Head.Top + PrintFrame_Head.Height / 2 - e.Graphics.MeasureString("X", PrintFontBig_Bold).Height / 2)

        'Print overview on first page
        If Page = 0 Then
            Print_OverView(e.Graphics)
        End If

        'Print tab 'Summary' on first page of determined table in MainView or all data
        If chkTableSummary.Checked Then
            If Not PartPrintFinished_TabSummary Then
                Print_TabSummary(e.Graphics, PartPrintFinished_TabSummary)
            End If
        Else
            PartPrintFinished_TabSummary = True
        End If

        'Print tab 'All Items' on first page of determined table in MainView or all data
        If chkTableAllItems.Checked Then
            ' All Items waits until Summary is finished. Print_TabTotal receives sender and e so
            ' Print_Row can draw rows through e.Graphics.
            If PartPrintFinished_TabSummary And Not PartPrintFinished_TabTotal Then
                Print_TabTotal(e.Graphics, PartPrintFinished_TabTotal, sender, e)
            End If
        Else
            PartPrintFinished_TabTotal = True
        End If

        'Print 'Total'
        If chkChartOverview.Enabled And chkChartOverview.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And Not PartPrintFinished_GraphOvervTotal Then
                If Not chkTableSummary.Checked And Not chkTableAllItems.Checked Then
                    Y_Start = PrintFrame_TablePage1.Top
                Else
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold
                End If
                ' The chart needs about half a page. Past the middle of TablePageX (147 + 798/2 =
                ' 546 in the example) it is deferred, and Y_Start is set one line above the top so
                ' the gap added on the next page lands exactly on TablePageX.Top.
                If Y_Start > PrintFrame_TablePageX.Top + PrintFrame_TablePageX.Height / 2 Then 'Not enough space to print, because less than half a page left!
                    Y_Start = PrintFrame_TablePageX.Top - PrintLineSpacingNormal_Bold
                    PartPrintFinished_GraphOvervTotal = False
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Übersicht", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Summary", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Summary", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    ' The chart box is half the table-area height minus the head-bar height and
                    ' one bold line: 399 − 23.4 − 18 ≈ 358 with the example values.
                    Dim RectTmp As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectTmp)
                    Print_OverviewShort(e.Graphics, EvalSumInc, EvalSumExpFix, EvalSumExpVar, GraphicOptions.OvervShadow, RectTmp, PrintFont)
                    ' The next section continues from the bottom of this box.
                    Y_Start = RectTmp.Bottom
                    PartPrintFinished_GraphOvervTotal = True
                End If
            End If
        Else
            PartPrintFinished_GraphOvervTotal = True
        End If

        'Print 'Overview (monthly)'
        If chkChartOverviewMonth.Enabled And chkChartOverviewMonth.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And Not PartPrintFinished_GraphOvervTotalMonthly Then
                If Not chkTableSummary.Checked And Not chkTableAllItems.Checked And Not chkChartOverview.Checked Then
                    Y_Start = PrintFrame_TablePage1.Top
                Else
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold
                End If
                If Y_Start > PrintFrame_TablePageX.Top + PrintFrame_TablePageX.Height / 2 Then 'Not enough space to print, because less than half a page left!
                    Y_Start = PrintFrame_TablePageX.Top - PrintLineSpacingNormal_Bold
                    PartPrintFinished_GraphOvervTotalMonthly = False
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Übersicht(monatlich)", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Summary (monthly)", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Summary (monthly)", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectTmp As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectTmp)
                    Print_Overview_Long(e.Graphics, GraphicOptions.OvervShadow, TableMonthlyDistrInc, TableMonthlyDistrExpFix, TableMonthlyDistrExpVar, StartDate, EndDate, RectTmp, PrintFont)
                    Y_Start = RectTmp.Bottom
                    PartPrintFinished_GraphOvervTotalMonthly = True
                End If
            End If
        Else
            PartPrintFinished_GraphOvervTotalMonthly = True
        End If

        'Print incomes in percentage piechart
        If chkChartIncome.Enabled And chkChartIncome.Checked And chkChartDistribution.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And Not PartPrintFinished_GraphIncome Then
                If Y_Start > PrintFrame_TablePageX.Top + PrintLineSpacingNormal_Bold Then 'Not enough space to print a header and graph!
                    Y_Start = PrintFrame_TablePageX.Top
                    PartPrintFinished_GraphIncome = False 'Graph print not finished yet
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Einkommen - Verteilung", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Income - Distribution", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Income - Distribution", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectGraph As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectGraph)
                    ' The radio button picks pie or column drawing; both receive the same name and
                    ' amount arrays and box.
                    If rdbPieChart.Checked Then
                        Print_PieChart(e.Graphics, Sum_NameInc, Sum_AmountInc, GraphicOptions.ExpShadow, RectGraph)
                    Else
                        Print_ColumnChart(e.Graphics, Sum_NameInc, Sum_AmountInc, GraphicOptions.ExpShadow, RectGraph)
                    End If

                    ' The legend box starts one bold line under the chart. Y_Start is not advanced
                    ' past the legend, so the next chart's check always finds the cursor too low
                    ' and moves it to a new page.
                    Y_Start = RectGraph.Bottom + PrintLineSpacingNormal_Bold
                    Dim RectTxtRow As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    Print_Legend(e.Graphics, Sum_NameInc, Sum_AmountInc, Sum_ShowInc, GraphicOptions.ExpDistrColors, True, RectTxtRow, "Expenses")
                    PartPrintFinished_GraphIncome = True
                End If
            End If
        Else
            PartPrintFinished_GraphIncome = True
        End If

        'Print fixed expenses in percentage piechart
        If chkChartExpFix.Enabled And chkChartExpFix.Checked And chkChartDistribution.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And PartPrintFinished_GraphIncome And Not PartPrintFinished_GraphExpFix Then
                If Y_Start > PrintFrame_TablePageX.Top + PrintLineSpacingNormal_Bold Then 'Not enough space to print a header and graph!
                    Y_Start = PrintFrame_TablePageX.Top
                    PartPrintFinished_GraphExpFix = False 'Graph print not finished yet
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Fixe Ausgaben - Verteilung", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Fixed Expenses - Distribution", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Fixed Expenses - Distribution", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectGraph As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectGraph)
                    If rdbPieChart.Checked Then
                        Print_PieChart(e.Graphics, Sum_NameExpFix, Sum_AmountExpFix, GraphicOptions.ExpShadow, RectGraph)
                    Else
                        Print_ColumnChart(e.Graphics, Sum_NameExpFix, Sum_AmountExpFix, GraphicOptions.ExpShadow, RectGraph)
                    End If

                    Y_Start = RectGraph.Bottom + PrintLineSpacingNormal_Bold
                    Dim RectTxtRow As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    Print_Legend(e.Graphics, Sum_NameExpFix, Sum_AmountExpFix, Sum_ShowExpFix, GraphicOptions.ExpDistrColors, True, RectTxtRow, "Expenses")
                    PartPrintFinished_GraphExpFix = True
                End If
            End If
        Else
            PartPrintFinished_GraphExpFix = True
        End If

        'Print variable expenses in percentage piechart
        If chkChartExpVar.Enabled And chkChartExpVar.Checked And chkChartDistribution.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And PartPrintFinished_GraphIncome And PartPrintFinished_GraphExpFix And Not PartPrintFinished_GraphExpVar Then
                If Y_Start > PrintFrame_TablePageX.Top + PrintLineSpacingNormal_Bold Then 'Not enough space to print a header and graph!
                    Y_Start = PrintFrame_TablePageX.Top
                    PartPrintFinished_GraphExpVar = False 'Graph print not finished yet
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Variable Ausgaben - Verteilung", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Variable Expenses - Distribution", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Variable Expenses - Distribution", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectGraph As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectGraph)
                    If rdbPieChart.Checked Then
                        Print_PieChart(e.Graphics, Sum_NameExpVar, Sum_AmountExpVar, GraphicOptions.ExpShadow, RectGraph)
                    Else
                        Print_ColumnChart(e.Graphics, Sum_NameExpVar, Sum_AmountExpVar, GraphicOptions.ExpShadow, RectGraph)
                    End If
                    Y_Start = RectGraph.Bottom + PrintLineSpacingNormal_Bold
                    Dim RectTxtRow As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    Print_Legend(e.Graphics, Sum_NameExpVar, Sum_AmountExpVar, Sum_ShowExpVar, GraphicOptions.ExpDistrColors, True, RectTxtRow, "Expenses")
                    PartPrintFinished_GraphExpVar = True
                End If
            End If
        Else
            PartPrintFinished_GraphExpVar = True
        End If

        'Print all expenses in percentage piechart
        If chkChartExpAll.Enabled And chkChartExpAll.Checked And chkChartDistribution.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And PartPrintFinished_GraphIncome And PartPrintFinished_GraphExpFix And PartPrintFinished_GraphExpVar And Not PartPrintFinished_GraphExpAll Then
                If Y_Start > PrintFrame_TablePageX.Top + PrintLineSpacingNormal_Bold Then 'Not enough space to print a header and graph!
                    Y_Start = PrintFrame_TablePageX.Top
                    PartPrintFinished_GraphExpAll = False 'Graph print not finished yet
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Alle Ausgaben - Verteilung", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "All Expenses - Distribution", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "All Expenses - Distribution", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectGraph As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectGraph)
                    If rdbPieChart.Checked Then
                        Print_PieChart(e.Graphics, Sum_NameExpAll, Sum_AmountExpAll, GraphicOptions.ExpShadow, RectGraph)
                    Else
                        Print_ColumnChart(e.Graphics, Sum_NameExpAll, Sum_AmountExpAll, GraphicOptions.ExpShadow, RectGraph)
                    End If
                    Y_Start = RectGraph.Bottom + PrintLineSpacingNormal_Bold
                    Dim RectTxtRow As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    Print_Legend(e.Graphics, Sum_NameExpAll, Sum_AmountExpAll, Sum_ShowExpAll, GraphicOptions.ExpDistrColors, True, RectTxtRow, "Expenses")
                    PartPrintFinished_GraphExpAll = True
                End If
            End If
        Else
            PartPrintFinished_GraphExpAll = True
        End If

        'Print incomes in development barchart
        If chkChartIncome.Enabled And chkChartIncome.Checked And chkChartDevelopment.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And PartPrintFinished_GraphIncome And PartPrintFinished_GraphExpFix And PartPrintFinished_GraphExpVar And PartPrintFinished_GraphExpAll And Not PartPrintFinished_GraphIncomeDev Then
                If Y_Start > PrintFrame_TablePageX.Top + PrintLineSpacingNormal_Bold Then 'Not enough space to print a header and graph!
                    Y_Start = PrintFrame_TablePageX.Top
                    PartPrintFinished_GraphIncomeDev = False 'Graph print not finished yet
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Einkommen - Entwicklung", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Income - Development", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Income - Development", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectGraph As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectGraph)
                    ' Receives the date bounds and PrintFont along with the per-month tables and
                    ' name and show arrays, so axis labels follow the chosen font.
                    Print_DevelopmentChart(e.Graphics, TableDevelopmentInc, Sum_NameInc, Sum_ShowInc, RectGraph, StartDate, EndDate, PrintFont)
                    Y_Start = RectGraph.Bottom + PrintLineSpacingNormal_Bold
                    Dim RectTxtRow As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    Print_Legend(e.Graphics, Sum_NameInc, Sum_AmountInc, Sum_ShowInc, GraphicOptions.DevDistrColors, True, RectTxtRow, "Development")
                    PartPrintFinished_GraphIncomeDev = True
                End If
            End If
        Else
            PartPrintFinished_GraphIncomeDev = True
        End If

        'Print fixed expenses in development barchart
        If chkChartExpFix.Enabled And chkChartExpFix.Checked And chkChartDevelopment.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And PartPrintFinished_GraphIncome And PartPrintFinished_GraphExpFix And PartPrintFinished_GraphExpVar And PartPrintFinished_GraphExpAll And PartPrintFinished_GraphIncomeDev And Not PartPrintFinished_GraphExpFixDev Then
                If Y_Start > PrintFrame_TablePageX.Top + PrintLineSpacingNormal_Bold Then 'Not enough space to print a header and graph!
                    Y_Start = PrintFrame_TablePageX.Top
                    PartPrintFinished_GraphExpFixDev = False 'Graph print not finished yet
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Fixe Ausgaben - Entwicklung", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Fixed Expenses - Development", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Fixed Expenses - Development", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectGraph As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectGraph)
                    Print_DevelopmentChart(e.Graphics, TableDevelopmentExpFix, Sum_NameExpFix, Sum_ShowExpFix, RectGraph, StartDate, EndDate, PrintFont)
                    Y_Start = RectGraph.Bottom + PrintLineSpacingNormal_Bold
                    Dim RectTxtRow As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    Print_Legend(e.Graphics, Sum_NameExpFix, Sum_AmountExpFix, Sum_ShowExpFix, GraphicOptions.DevDistrColors, True, RectTxtRow, "Development")
                    PartPrintFinished_GraphExpFixDev = True
                End If
            End If
        Else
            PartPrintFinished_GraphExpFixDev = True
        End If

        'Print variable expenses in development barchart
        If chkChartExpVar.Enabled And chkChartExpVar.Checked And chkChartDevelopment.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And PartPrintFinished_GraphIncome And PartPrintFinished_GraphExpFix And PartPrintFinished_GraphExpVar And PartPrintFinished_GraphExpAll And PartPrintFinished_GraphIncomeDev And PartPrintFinished_GraphExpFixDev And Not PartPrintFinished_GraphExpVarDev Then
                If Y_Start > PrintFrame_TablePageX.Top + PrintLineSpacingNormal_Bold Then 'Not enough space to print a header and graph!
                    Y_Start = PrintFrame_TablePageX.Top
                    PartPrintFinished_GraphExpVarDev = False 'Graph print not finished yet
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Variable Ausgaben - Entwicklung", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Variable Expenses - Development", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Variable Expenses - Development", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectGraph As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectGraph)
                    Print_DevelopmentChart(e.Graphics, TableDevelopmentExpVar, Sum_NameExpVar, Sum_ShowExpVar, RectGraph, StartDate, EndDate, PrintFont)
                    Y_Start = RectGraph.Bottom + PrintLineSpacingNormal_Bold
                    Dim RectTxtRow As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    Print_Legend(e.Graphics, Sum_NameExpVar, Sum_AmountExpVar, Sum_ShowExpVar, GraphicOptions.DevDistrColors, True, RectTxtRow, "Development")
                    PartPrintFinished_GraphExpVarDev = True
                End If
            End If
        Else
            PartPrintFinished_GraphExpVarDev = True
        End If

        'Print all expenses in development barchart
        If chkChartExpAll.Enabled And chkChartExpAll.Checked And chkChartDevelopment.Checked Then
            If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And PartPrintFinished_GraphIncome And PartPrintFinished_GraphExpFix And PartPrintFinished_GraphExpVar And PartPrintFinished_GraphExpAll And PartPrintFinished_GraphIncomeDev And PartPrintFinished_GraphExpFixDev And PartPrintFinished_GraphExpVarDev And Not PartPrintFinished_GraphExpAllDev Then
                If Y_Start > PrintFrame_TablePageX.Top + PrintLineSpacingNormal_Bold Then 'Not enough space to print a header and graph!
                    Y_Start = PrintFrame_TablePageX.Top
                    PartPrintFinished_GraphExpAllDev = False 'Graph print not finished yet
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "Alle Ausgaben - Entwicklung", PrintFontBig_Bold, RelHeadHeight)
                        Case "English"
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "All Expenses - Development", PrintFontBig_Bold, RelHeadHeight)
                        Case Else
                            PrintChartHead(e.Graphics, PrintBorderLeft, Y_Start, PrintWidth - PrintBorderLeft - PrintBorderRight, "All Expenses - Development", PrintFontBig_Bold, RelHeadHeight)
                    End Select
                    Dim RectGraph As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    e.Graphics.DrawRectangle(PrintPen, RectGraph)
                    Print_DevelopmentChart(e.Graphics, TableDevelopmentExpAll, Sum_NameExpAll, Sum_ShowExpAll, RectGraph, StartDate, EndDate, PrintFont)
                    Y_Start = RectGraph.Bottom + PrintLineSpacingNormal_Bold
                    Dim RectTxtRow As Rectangle = New Rectangle(PrintFrame_TablePageX.Left, Y_Start, PrintFrame_TablePageX.Width, PrintFrame_TablePageX.Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight - PrintLineSpacingNormal_Bold)
                    Print_Legend(e.Graphics, Sum_NameExpAll, Sum_AmountExpAll, Sum_ShowExpAll, GraphicOptions.DevDistrColors, True, RectTxtRow, "Development")
                    PartPrintFinished_GraphExpAllDev = True
                End If
            End If
        Else
            PartPrintFinished_GraphExpAllDev = True
        End If

        ' Finishes the job only when all twelve flags are True; then Page goes back to 0.
        ' Otherwise another page is requested and the counter advances.
        If PartPrintFinished_TabSummary And PartPrintFinished_TabTotal And PartPrintFinished_GraphOvervTotal And PartPrintFinished_GraphOvervTotalMonthly And PartPrintFinished_GraphIncome And PartPrintFinished_GraphExpFix And PartPrintFinished_GraphExpVar And PartPrintFinished_GraphExpAll And PartPrintFinished_GraphIncomeDev And PartPrintFinished_GraphExpFixDev And PartPrintFinished_GraphExpVarDev And PartPrintFinished_GraphExpAllDev Then
            e.HasMorePages = False
            Page = 0
        Else
            e.HasMorePages = True
            Page = Page + 1
        End If
    End Sub

    ''' <summary>
    ''' Draws the money summary box on page 0. Labels sit 2% of the page width inside the box,
    ''' sub-items 4%. Amounts end at 80% of the box width and the currency name starts at 85%.
    ''' Example: box left 100 and width 650 put amounts ending at 620 and the currency at 652.5.
    ''' </summary>
    Private Sub Print_OverView(ByRef Graphic As Graphics)
        Dim PrintPen As Pen = Pens.Black 'Pen used for printing shading of header
        Dim Text(6) As String


        'Print frame for overview
        Graphic.DrawRectangle(PrintPen, PrintFrame_Overview)
        'Printables
        Dim Tmp As Single = PrintFrame_Overview.Left + PrintWidth * 0.02
        Dim Spot As Single = PrintFrame_Overview.Top + 0.5 * PrintLineSpacingNormal_Bold

        'Overview incomes, fix+variable expenses
        Select Case MainOptions.Language
            Case "Deutsch"
                Text(0) = "Einnahmen"
                Text(1) = "Summe Ausgaben"
                Text(2) = "Fixe Ausg."
                Text(3) = "Variable Ausg."
                Text(4) = "Fehlbetrag"
                Text(5) = "Überschuss"
                Text(6) = "Fehler"
            Case "English"
                Text(0) = "Income"
                Text(1) = "Total Expenses"
                Text(2) = "Fixed Exp."
                Text(3) = "Variable Exp."
                Text(4) = "Loss"
                Text(5) = "Profit"
                Text(6) = "Error"
            Case "Espanol"
                Text(0) = "Ingresos"
                Text(1) = "Total gastos"
                Text(2) = "Gastos fijos"
                Text(3) = "Gastos variables"
                Text(4) = "Pérdidas"
                Text(5) = "Ganancias"
                Text(6) = "Error"
            Case Else
                Text(0) = "Income"
                Text(1) = "Total Expenses"
                Text(2) = "Fixed Exp."
                Text(3) = "Variable Exp."
                Text(4) = "Loss"
                Text(5) = "Profit"
                Text(6) = "Error"
        End Select
        'Print income
        Graphic.DrawString(Text(0), PrintFont_Bold, Brushes.Black, Tmp, Spot)
        ' -1 or below prints the error text instead of an amount.
        If EvalSumInc > -1.0 Then
            ' Right-aligns by subtracting the measured width of the formatted text from the 80%
            ' mark.
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Format(EvalSumInc, "0.00"), PrintFont_Bold).Width
            Graphic.DrawString(Format(EvalSumInc, "0.00"), PrintFont_Bold, Brushes.Black, Tmp, Spot)
        Else
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Text(6), PrintFont_Bold).Width
            Graphic.DrawString(Text(6), PrintFont_Bold, Brushes.Black, Tmp, Spot)
        End If
        Tmp = PrintFrame_Overview.Left + 0.85 * PrintFrame_Overview.Width
        Graphic.DrawString(MainOptions.DefCurr.Name, PrintFont_Bold, Brushes.Black, Tmp, Spot)

        Tmp = PrintFrame_Overview.Left + PrintWidth * 0.02
        Spot = Spot + PrintLineSpacingNormal_Bold
        'Print total expenses
        Graphic.DrawString(Text(1), PrintFont_Bold, Brushes.Black, Tmp, Spot)
        ' The total is fixed plus variable and needs both sums valid: 1500 and 700 give 2200.00.
        If EvalSumExpFix > -1.0 And EvalSumExpVar > -1.0 Then
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Format(EvalSumExpFix + EvalSumExpVar, "0.00"), PrintFont_Bold).Width
            Graphic.DrawString(Format(EvalSumExpFix + EvalSumExpVar, "0.00"), PrintFont_Bold, Brushes.Black, Tmp, Spot)
        Else
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Text(6), PrintFont_Bold).Width
            Graphic.DrawString(Text(6), PrintFont_Bold, Brushes.Black, Tmp, Spot)
        End If
        Tmp = PrintFrame_Overview.Left + 0.85 * PrintFrame_Overview.Width
        Graphic.DrawString(MainOptions.DefCurr.Name, PrintFont_Bold, Brushes.Black, Tmp, Spot)
        ' Fixed and variable lines use the regular font and the deeper 4% indent to show them as
        ' parts of the total.
        Tmp = PrintFrame_Overview.Left + PrintWidth * 0.04
        Spot = Spot + PrintLineSpacingNormal_Bold
        'Print fixed expenses
        Graphic.DrawString(Text(2), PrintFont, Brushes.Black, Tmp, Spot)
        If EvalSumExpFix > -1.0 Then
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Format(EvalSumExpFix, "0.00"), PrintFont).Width
            Graphic.DrawString(Format(EvalSumExpFix, "0.00"), PrintFont, Brushes.Black, Tmp, Spot)
        Else
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Text(6), PrintFont).Width
            Graphic.DrawString(Text(6), PrintFont, Brushes.Black, Tmp, Spot)
        End If
        Tmp = PrintFrame_Overview.Left + 0.85 * PrintFrame_Overview.Width
        Graphic.DrawString(MainOptions.DefCurr.Name, PrintFont, Brushes.Black, Tmp, Spot)
        Tmp = PrintFrame_Overview.Left + PrintWidth * 0.04
        Spot = Spot + PrintLineSpacingNormal_Bold
        'Print variable expenses
        Graphic.DrawString(Text(3), PrintFont, Brushes.Black, Tmp, Spot)
        If EvalSumExpVar > -1.0 Then
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Format(EvalSumExpVar, "0.00"), PrintFont).Width
            Graphic.DrawString(Format(EvalSumExpVar, "0.00"), PrintFont, Brushes.Black, Tmp, Spot)
        Else
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Text(6), PrintFont).Width
            Graphic.DrawString(Text(6), PrintFont, Brushes.Black, Tmp, Spot)
        End If
        Tmp = PrintFrame_Overview.Left + 0.85 * PrintFrame_Overview.Width
        Graphic.DrawString(MainOptions.DefCurr.Name, PrintFont, Brushes.Black, Tmp, Spot)
        Tmp = PrintFrame_Overview.Left + PrintWidth * 0.02
        Spot = Spot + PrintLineSpacingNormal_Bold
        'Print line
        Graphic.DrawLine(PrintPen, CSng(Tmp), CSng(Spot), CSng(PrintFrame_Overview.Right - PrintWidth * 0.02), CSng(Spot))
        Tmp = PrintFrame_Overview.Left + PrintWidth * 0.02
        Spot = Spot + PrintLineSpacingNormal_Bold
        'Print profit/loss
        If EvalSumInc > -1.0 And EvalSumExpFix > -1.0 And EvalSumExpVar > -1.0 Then
            If EvalSumInc - (EvalSumExpFix + EvalSumExpVar) >= 0.0 Then
                Graphic.DrawString(Text(5), PrintFont, Brushes.Black, Tmp, Spot)
                Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Format(EvalSumInc - (EvalSumExpFix + EvalSumExpVar), "0.00"), PrintFont_Bold).Width
                Graphic.DrawString(Format(EvalSumInc - (EvalSumExpFix + EvalSumExpVar), "0.00"), PrintFont_Bold, Brushes.Black, Tmp, Spot)
            Else
                Graphic.DrawString(Text(4), PrintFont, Brushes.Black, Tmp, Spot)
                Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Format(EvalSumInc - (EvalSumExpFix + EvalSumExpVar), "0.00"), PrintFont_Bold).Width
                Graphic.DrawString(Format(EvalSumInc - (EvalSumExpFix + EvalSumExpVar), "0.00"), PrintFont_Bold, Brushes.Red, Tmp, Spot)
            End If
        Else
            Tmp = PrintFrame_Overview.Left + 0.8 * PrintFrame_Overview.Width - Graphic.MeasureString(Text(6), PrintFont_Bold).Width
            Graphic.DrawString(Text(6), PrintFont_Bold, Brushes.Black, Tmp, Spot)
        End If
        Tmp = PrintFrame_Overview.Left + 0.85 * PrintFrame_Overview.Width
        Graphic.DrawString(MainOptions.DefCurr.Name, PrintFont_Bold, Brushes.Black, Tmp, Spot)

        ' Leaves the cursor below the box for later sections; Print_TabSummary overwrites it on
        ' page 0 with TablePage1.Top.
        Y_Start = Spot + PrintLineSpacingNormal 'Set coordinate for next point
    End Sub

    ''' <summary>
    ''' Prints one block per category of names and summed amounts. It stops when the page is full
    ''' and resumes on the next call from Index_Tab and Index_Row. Finished becomes True only after
    ''' the last block.
    ''' </summary>
    Private Sub Print_TabSummary(ByRef Graphic As Graphics, ByRef Finished As Boolean)
        Dim PrintPen As Pen = Pens.Black 'Pen used for printing row and column lines
        Dim ArrSize As Integer = 0
        Dim TmpText(0) As String
        Dim TmpNumber(0) As Single
        Dim Spot As Single

        'Print overall heading and table heading
        If Page = 0 Then
            'Determine starting point
            Y_Start = PrintFrame_TablePage1.Top
            'Print heading bar block and text
            Graphic.FillRectangle(Brushes.LightGray, PrintBorderLeft, Y_Start, PrintFrame_Head.Width, PrintLineSpacingNormal_Bold * RelHeadHeight)
            Graphic.DrawRectangle(PrintPen, PrintBorderLeft, Y_Start, PrintFrame_Head.Width, PrintLineSpacingNormal_Bold * RelHeadHeight)
            'Print heading
            Y_Start = Y_Start + PrintLineSpacingNormal_Bold * RelHeadHeight / 2 - Graphic.MeasureString("X", PrintFont_Bold).Height / 2
            Select Case MainOptions.Language
                Case "Deutsch"
                    Graphic.DrawString("Übersicht der Kategorien", PrintFont_Bold, Brushes.Black, PrintFrame_TablePage1.Left, Y_Start)
                Case "English"
                    Graphic.DrawString("Overview of categories", PrintFont_Bold, Brushes.Black, PrintFrame_TablePage1.Left, Y_Start)
                Case "Espanol"
                    Graphic.DrawString("Vista general de categorías", PrintFont_Bold, Brushes.Black, PrintFrame_TablePage1.Left, Y_Start)
                Case Else
                    Graphic.DrawString("Overview of categories", PrintFont_Bold, Brushes.Black, PrintFrame_TablePage1.Left, Y_Start)
            End Select
            ' Rows start half a bold line below the bar.
            Y_Start = PrintFrame_TablePage1.Top + PrintLineSpacingNormal_Bold * RelHeadHeight + 0.5 * PrintLineSpacingNormal_Bold
            Index_Row = 0
            Index_Tab = 0
        End If
        ' Rows are indented 2% of the page width from the table area's left edge.
        X_Start = PrintFrame_TablePageX.Left + PrintWidth * 0.02

        Do
            'Decide which table to print
            If Index_Tab > 2 Then
                Finished = True
                Index_Row = 0
                Index_Tab = 0
                Exit Do
            End If

            'Print to 'Y_Start' for each new table beside first
            If Index_Row = 0 Then
                ' Blocks after the first get one bold line of space above.
                If Index_Tab > 0 Then
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold
                End If
                'Set value for maximum possible for printing
                Spot = PrintFrame_TablePageX.Bottom - (Graphic.MeasureString("X", PrintFont_Bold).Height + PrintLineSpacingNormal_Bold + PrintLineSpacingNormal_Bold * 0.25 + Graphic.MeasureString("X", PrintFont).Height)
                If Y_Start > Spot Then 'New table can't be printed, because not enough space
                    Finished = False
                    Y_Start = PrintFrame_TablePageX.Top + 0.5 * PrintLineSpacingNormal_Bold
                    Exit Do
                Else 'New table might be printed since enough space is left
                    'Print header
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Graphic.DrawString(TabName_Deutsch(Index_Tab), PrintFont_Bold, Brushes.Black, X_Start, Y_Start)
                        Case "English"
                            Graphic.DrawString(TabName_English(Index_Tab), PrintFont_Bold, Brushes.Black, X_Start, Y_Start)
                        Case "Espanol"
                            Graphic.DrawString(TabName_Espanol(Index_Tab), PrintFont_Bold, Brushes.Black, X_Start, Y_Start)
                        Case Else
                            Graphic.DrawString(TabName_English(Index_Tab), PrintFont_Bold, Brushes.Black, X_Start, Y_Start)
                    End Select
                    'Print dividing line
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold
                    ' The gray divider runs to 2% short of the overview frame's right edge, the
                    ' same width on every page.
                    Graphic.DrawLine(Pens.Gray, X_Start, Y_Start, CSng(PrintFrame_Overview.Right - PrintWidth * 0.02), Y_Start)
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold * 0.25
                End If
            End If

            'Printables
            ReDim TmpText(0)
            ReDim TmpNumber(0)
            Select Case Index_Tab
                Case 0
                    ' Copies the category's names and amounts into the local arrays, turning the
                    ' amounts into Single.
                    If Not IsNothing(Sum_NameInc) Then
                        If UBound(Sum_NameInc) = UBound(Sum_AmountInc) Then
                            For ArrSize = 0 To UBound(Sum_NameInc)
                                ReDim Preserve TmpText(ArrSize)
                                ReDim Preserve TmpNumber(ArrSize)
                                TmpText(ArrSize) = Sum_NameInc(ArrSize)
                                TmpNumber(ArrSize) = CSng(Sum_AmountInc(ArrSize))
                            Next
                        End If
                    End If
                Case 1
                    If Not IsNothing(Sum_NameExpFix) Then
                        If UBound(Sum_NameExpFix) = UBound(Sum_AmountExpFix) Then
                            For ArrSize = 0 To UBound(Sum_NameExpFix)
                                ReDim Preserve TmpText(ArrSize)
                                ReDim Preserve TmpNumber(ArrSize)
                                TmpText(ArrSize) = Sum_NameExpFix(ArrSize)
                                TmpNumber(ArrSize) = CSng(Sum_AmountExpFix(ArrSize))
                            Next
                        End If
                    End If
                Case 2
                    If Not IsNothing(Sum_NameExpVar) Then
                        If UBound(Sum_NameExpVar) = UBound(Sum_AmountExpVar) Then
                            For ArrSize = 0 To UBound(Sum_NameExpVar)
                                ReDim Preserve TmpText(ArrSize)
                                ReDim Preserve TmpNumber(ArrSize)
                                TmpText(ArrSize) = Sum_NameExpVar(ArrSize)
                                TmpNumber(ArrSize) = CSng(Sum_AmountExpVar(ArrSize))
                            Next
                        End If
                    End If
                Case Else
                    Exit Sub
            End Select
            ' Only the first amount is tested: a first amount of zero or less skips the whole
            ' block, heading included, though the name and divider were already drawn.
            If TmpNumber(0) > 0 Then
                Do
                    'Skip printing if happened to reach last entry for previous table
                    'Else print column values and summed value
                    If Index_Row > UBound(TmpText) Then
                        Index_Tab = Index_Tab + 1
                        Index_Row = 0
                        Exit Do
                    Else
                        'Print itemized data
                        Graphic.DrawString(TmpText(Index_Row), PrintFont, Brushes.Black, X_Start, Y_Start)
                        ' The white fill over the right half hides any part of a long name that
                        ' runs into the amount column before the amount is drawn.
                        Graphic.FillRectangle(Brushes.White, CSng(PrintFrame_TablePage1.Right - PrintFrame_TablePage1.Width / 2), Y_Start, CSng(PrintFrame_TablePage1.Width / 2), Graphic.MeasureString("X", PrintFont).Height)
                        ' Amounts are right-aligned at 80% of the table width and the currency
                        ' starts at 85%, the same columns as the overview box.
                        Graphic.DrawString(Format(TmpNumber(Index_Row), "0.00"), PrintFont, Brushes.Black, PrintFrame_TablePage1.Left + 0.8 * PrintFrame_TablePage1.Width - Graphic.MeasureString(Format(TmpNumber(Index_Row), "0.00"), PrintFont).Width, Y_Start)
                        Graphic.DrawString(MainOptions.DefCurr.Name, PrintFont, Brushes.Black, PrintFrame_TablePage1.Left + 0.85 * PrintFrame_TablePage1.Width, Y_Start)
                        Y_Start = Y_Start + PrintLineSpacingNormal
                        ' After each row, if another row would not fit above the bottom, the page
                        ' ends. Only in the last block, with no rows left, does the table count as
                        ' finished. In the first two blocks the next page starts by finding the
                        ' block exhausted and moves on.
                        If Y_Start >= PrintFrame_TablePageX.Bottom - Graphic.MeasureString("X", PrintFont).Height Then
                            Index_Row = Index_Row + 1
                            If Index_Tab = 2 Then
                                If Index_Row <= UBound(TmpText) Then
                                    Finished = False
                                    Y_Start = PrintFrame_TablePageX.Top + 0.5 * PrintLineSpacingNormal_Bold
                                Else
                                    Finished = True
                                    Index_Row = 0
                                    Index_Tab = 0
                                End If
                            Else
                                Finished = False
                                Y_Start = PrintFrame_TablePageX.Top + 0.5 * PrintLineSpacingNormal_Bold
                            End If
                            Exit Sub
                        End If
                        Index_Row = Index_Row + 1
                    End If
                Loop
            Else 'Skip tab if there is no data to print
                Index_Tab = Index_Tab + 1
                Index_Row = 0
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Prints every entry of the three evaluated views as rows, with a heading bar on its first
    ''' call. It stops at the page bottom and resumes from Index_Tab and Index_Row on the next call.
    ''' </summary>
    Private Sub Print_TabTotal(ByRef Graphic As Graphics, ByRef Finished As Boolean, ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim DatViews(2) As DataView
        Dim Spot As Single
        Dim PrintPen As Pen = Pens.Black 'Pen used for printing shading of header
        Dim TmpSpot As Single
        Dim Row() As String

        ' Both indexes at 0 means the table has not started yet, so the heading bar is still due.
        If Index_Row = 0 And Index_Tab = 0 Then
            ' Without Summary this table starts at the table-area top; otherwise one bold line
            ' below what Summary left.
            If Not chkTableSummary.Checked Then 'Table 'Summary' not to print, hence start with table 'Total'
                Y_Start = PrintFrame_TablePage1.Top
            Else
                Y_Start = Y_Start + PrintLineSpacingNormal_Bold
            End If

            'Test if enough space for firstly printing 'Heading bar', 'Dividing line' and tab for tab1
            'Set value for maximum possible for printing
            Spot = PrintFrame_TablePageX.Bottom - (Graphic.MeasureString("X", PrintFont).Height + PrintLineSpacingNormal_Bold * 0.25 + PrintLineSpacingNormal_Bold + Graphic.MeasureString("X", PrintFont_Bold).Height + PrintLineSpacingNormal_Bold * 0.5 + PrintLineSpacingNormal_Bold * RelHeadHeight)
            If Y_Start > Spot Then 'New heading and tab can't be printed, because not enough space even for first Index_Tab
                Finished = False
                Y_Start = PrintFrame_TablePageX.Top - PrintLineSpacingNormal_Bold
                Exit Sub
            Else 'New table might be printed since enough space is left
                ' A second check of where the first category name would begin after the centred
                ' heading text; if that passes the same limit, the heading is also deferred.
                TmpSpot = Y_Start + PrintLineSpacingNormal_Bold * RelHeadHeight + Graphic.MeasureString("X", PrintFont_Bold).Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight / 2 + PrintLineSpacingNormal_Bold * RelHeadHeight + PrintLineSpacingNormal_Bold * 0.5 + PrintLineSpacingNormal_Bold
                If TmpSpot <= Spot Then
                    'Print heading bar block and text
                    Graphic.FillRectangle(Brushes.LightGray, PrintBorderLeft, Y_Start, PrintFrame_Head.Width, PrintLineSpacingNormal_Bold * RelHeadHeight)
                    Graphic.DrawRectangle(PrintPen, PrintBorderLeft, Y_Start, PrintFrame_Head.Width, PrintLineSpacingNormal_Bold * RelHeadHeight)
                    'Print heading
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold * RelHeadHeight / 2 - Graphic.MeasureString("X", PrintFont_Bold).Height / 2
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Graphic.DrawString("Gesamtauflistung der Einnahmen und Ausgaben", PrintFont_Bold, Brushes.Black, PrintFrame_TablePage1.Left, Y_Start)
                        Case "English"
                            Graphic.DrawString("Overallview of income and expenses", PrintFont_Bold, Brushes.Black, PrintFrame_TablePage1.Left, Y_Start)
                        Case Else
                            Graphic.DrawString("Overallview of income and expenses", PrintFont_Bold, Brushes.Black, PrintFrame_TablePage1.Left, Y_Start)
                    End Select
                    ' Undoes the centring offset and moves the cursor to half a bold line below
                    ' the bar.
                    Y_Start = Y_Start + Graphic.MeasureString("X", PrintFont_Bold).Height / 2 - PrintLineSpacingNormal_Bold * RelHeadHeight / 2 + PrintLineSpacingNormal_Bold * RelHeadHeight + PrintLineSpacingNormal_Bold * 0.5
                Else
                    Finished = False
                    Y_Start = PrintFrame_TablePageX.Top - PrintLineSpacingNormal_Bold
                    Exit Sub
                End If
            End If
        End If
        ' The views are built anew on every call and sorted the same way each time, so Index_Row
        ' points at the same row order on every page.
        DatViews(0) = New DataView(TableViewEvalInc) : DatViews(1) = New DataView(TableViewEvalExpFix) : DatViews(2) = New DataView(TableViewEvalExpVar)

        'Sort table
        If cmbTableSort.SelectedIndex = 0 Then 'As in main view
            Try
                ' If a grid has no sorted column, only its own view stays unsorted.
                DatViews(0).Sort = FormMain.dgvIncome.SortedColumn.Name
            Catch ex As Exception
            End Try
            Try
                DatViews(1).Sort = FormMain.dgvExpFix.SortedColumn.Name
            Catch ex As Exception
            End Try
            Try
                DatViews(2).Sort = FormMain.dgvExpVar.SortedColumn.Name
            Catch ex As Exception
            End Try
        ElseIf cmbTableSort.SelectedIndex = 1 Then 'Date
            ' Column names follow the language: German names for Deutsch, English ones for all
            ' others. One Try covers all three views, so a throw on the first leaves the other two
            ' unsorted.
            If MainOptions.Language = "Deutsch" Then
                Try
                    DatViews(0).Sort = "Datum" : DatViews(1).Sort = "Datum" : DatViews(2).Sort = "Datum"
                Catch ex As Exception
                End Try
            Else
                Try
                    DatViews(0).Sort = "Date" : DatViews(1).Sort = "Date" : DatViews(2).Sort = "Date"
                Catch ex As Exception
                End Try
            End If
        ElseIf cmbTableSort.SelectedIndex = 2 Then 'Category
            If MainOptions.Language = "Deutsch" Then
                Try
                    DatViews(0).Sort = "Kategorie" : DatViews(1).Sort = "Kategorie" : DatViews(2).Sort = "Kategorie"
                Catch ex As Exception
                End Try
            Else
                Try
                    DatViews(0).Sort = "Category" : DatViews(1).Sort = "Category" : DatViews(2).Sort = "Category"
                Catch ex As Exception
                End Try
            End If
        ElseIf cmbTableSort.SelectedIndex = 3 Then 'Amount
            If MainOptions.Language = "Deutsch" Then
                Try
                    DatViews(0).Sort = "Betrag" : DatViews(1).Sort = "Betrag" : DatViews(2).Sort = "Betrag"
                Catch ex As Exception
                End Try
            Else
                Try
                    DatViews(0).Sort = "Amount" : DatViews(1).Sort = "Amount" : DatViews(2).Sort = "Amount"
                Catch ex As Exception
                End Try
            End If
        End If

        ' Rows are indented 2% of the page width, the same as in the summary table.
        X_Start = PrintFrame_TablePageX.Left + PrintWidth * 0.02

        Do
            'Decide which table to print
            If Index_Tab > 2 Then
                Finished = True
                Index_Row = 0
                Index_Tab = 0
                Exit Do
            End If

            'Print to 'Y_Start' for each new table beside first
            If Index_Row = 0 Then
                If Index_Tab > 0 Then
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold
                End If
                'Set value for maximum possible for printing
                Spot = PrintFrame_TablePageX.Bottom - (Graphic.MeasureString("X", PrintFont).Height + PrintLineSpacingNormal_Bold * 0.25 + PrintLineSpacingNormal_Bold + Graphic.MeasureString("X", PrintFont_Bold).Height + PrintLineSpacingNormal_Bold * 0.5)
                If Y_Start > Spot Then 'New table can't be printed, because not enough space
                    Finished = False
                    Y_Start = PrintFrame_TablePageX.Top + 0.5 * PrintLineSpacingNormal_Bold
                    Exit Do
                Else 'New table might be printed since enough space is left
                    'Print header
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            Graphic.DrawString(TabName_Deutsch(Index_Tab), PrintFont_Bold, Brushes.Black, X_Start, Y_Start)
                        Case "English"
                            Graphic.DrawString(TabName_English(Index_Tab), PrintFont_Bold, Brushes.Black, X_Start, Y_Start)
                        Case Else
                            Graphic.DrawString(TabName_English(Index_Tab), PrintFont_Bold, Brushes.Black, X_Start, Y_Start)
                    End Select
                    'Print dividing line
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold
                    Graphic.DrawLine(Pens.Gray, X_Start, Y_Start, CSng(PrintFrame_Overview.Right - PrintWidth * 0.02), Y_Start)
                    Y_Start = Y_Start + PrintLineSpacingNormal_Bold * 0.25
                End If
            End If

            'Printables
            If DatViews(Index_Tab).Count > 0 Then
                Do
                    If Index_Row > DatViews(Index_Tab).Count - 1 Then
                        Index_Tab = Index_Tab + 1
                        Index_Row = 0
                        Exit Do
                    Else
                        'Print itemized data
                        If UBound(PrintColumnWidthTable) = 4 Then
                            ReDim Row(4)
                            Row(0) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(1))
                            Row(1) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(2))
                            ' The date text is kept if it fits its column. Otherwise it is
                            ' shortened to "MMM-dd", and then to "MM-dd" when even that is too
                            ' wide.
                            If Graphic.MeasureString(DatViews(Index_Tab).Item(Index_Row).Item(4), PrintFont).Width < PrintColumnWidthTable(2) Then
                                Row(2) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(4))
                            ElseIf Graphic.MeasureString(Format(CDate(DatViews(Index_Tab).Item(Index_Row).Item(4)), "MMM-dd"), PrintFont).Width < PrintColumnWidthTable(2) Then
                                Row(2) = Format(CDate(DatViews(Index_Tab).Item(Index_Row).Item(4)), "MMM-dd")
                            Else
                                Row(2) = Format(CDate(DatViews(Index_Tab).Item(Index_Row).Item(4)), "MM-dd")
                            End If
                            ' The amount passes through Single and is formatted with two decimals.
                            Row(3) = Format(CSng(DatViews(Index_Tab).Item(Index_Row).Item(5)), "0.00")
                            Row(4) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(6))
                            Print_Row(X_Start, Y_Start, PrintFont, Row, PrintColumnWidthTable, False, sender, e)
                        ElseIf UBound(PrintColumnWidthTable) = 5 Then
                            ReDim Row(5)
                            Row(0) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(1))
                            Row(1) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(2))
                            Row(2) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(3))
                            If Graphic.MeasureString(DatViews(Index_Tab).Item(Index_Row).Item(4), PrintFont).Width < PrintColumnWidthTable(3) Then
                                Row(3) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(4))
                            ElseIf Graphic.MeasureString(Format(CDate(DatViews(Index_Tab).Item(Index_Row).Item(4)), "MMM-dd"), PrintFont).Width < PrintColumnWidthTable(3) Then
                                Row(3) = Format(CDate(DatViews(Index_Tab).Item(Index_Row).Item(4)), "MMM-dd")
                            Else
                                Row(3) = Format(CDate(DatViews(Index_Tab).Item(Index_Row).Item(4)), "MM-dd")
                            End If
                            Row(4) = Format(CSng(DatViews(Index_Tab).Item(Index_Row).Item(5)), "0.00")
                            Row(5) = CStr(DatViews(Index_Tab).Item(Index_Row).Item(6))
                            Print_Row(X_Start, Y_Start, PrintFont, Row, PrintColumnWidthTable, False, sender, e)
                        End If
                        ' Print_Row has already advanced Y_Start by the row height. If another row
                        ' would not fit, the page ends, and only the last category with no rows
                        ' left counts as finished.
                        If Y_Start > PrintFrame_TablePageX.Bottom - Graphic.MeasureString("X", PrintFont).Height Then
                            Index_Row = Index_Row + 1
                            If Index_Tab = 2 Then
                                If Index_Row <= DatViews(Index_Tab).Count - 1 Then
                                    Finished = False
                                    Y_Start = PrintFrame_TablePageX.Top + 0.5 * PrintLineSpacingNormal_Bold
                                Else
                                    Finished = True
                                End If
                            Else
                                Finished = False
                                Y_Start = PrintFrame_TablePageX.Top + 0.5 * PrintLineSpacingNormal_Bold
                            End If
                            Exit Sub
                        End If
                        Index_Row = Index_Row + 1
                    End If
                Loop
            Else 'Skip tab if there is no data to print
                ' Skipping an empty view needs no row reset because Index_Row is already 0 here.
                Index_Tab = Index_Tab + 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Draws one table row and advances Y_Start by its height. Per column it shades (if asked),
    ''' draws a grid cell (if ticked) and places the text.
    ''' </summary>
    Public Sub Print_Row(ByVal X_Start As Single, ByRef Y_Start As Single, ByVal Font As Font, ByVal Data() As String, ByVal ColWidth() As Single, ByVal Shaded As Boolean, sender As Object, ByVal e As PrintPageEventArgs)
        'Routine to print out text in a row, with shading behind row (for new page functionality)
        Dim X_Tmp As Single = 0.0
        Dim RowHeight As Single
        Dim m As Integer
        Dim CharPosn As Integer = 0
        Dim Text As String
        Dim Del As String
        Dim Posn As Integer
        Dim Side As Integer = 0
        Dim RowHeightConst As Single = 1.2
        Dim SolidBrushTmp As SolidBrush = New SolidBrush(Color.Gray)
        Dim SolidBrushBlack As SolidBrush = New SolidBrush(Color.Black)
        Dim PrintPen As Pen = New Pen(Color.Black)


        ' The row height is computed first from all columns, so the shading and grid cells of
        ' every column match the tallest cell.
        RowHeight = Print_Determine_RowHeight(ColWidth, Data, Font, sender, e)

        For m = 0 To UBound(Data)
            'Printing shading of columns
            If Shaded Then
                e.Graphics.FillRectangle(SolidBrushTmp, CSng(X_Start + X_Tmp), CSng(Y_Start), CSng(ColWidth(m)), CSng(RowHeight))
            End If
            'Grid lines
            If chkGridLines.Checked Then
                e.Graphics.DrawRectangle(PrintPen, CSng(X_Start + X_Tmp), CSng(Y_Start), CSng(ColWidth(m)), CSng(RowHeight))
            End If
            'Print numeric text right-aligned if it fits into the column
            If IsNumeric(Data(m)) And e.Graphics.MeasureString(Data(m), Font).Width < ColWidth(m) Then
                Text = Data(m)
                e.Graphics.DrawString(Text, Font, SolidBrushBlack, CSng(X_Start + X_Tmp) + CSng(ColWidth(m)) - CSng(e.Graphics.MeasureString(Data(m), Font).Width), CSng(Y_Start))
            Else
                'Wrap text over several lines
                CharPosn = 1
                Text = ""
                Del = ""
                Posn = 0
                Side = 0

                Do
                    ' Past the last character, whatever remains is drawn on the current sub-line.
                    If CharPosn = Len(Data(m)) + 1 Then
                        ' Each sub-line sits Side × 1.2 × the "XX" height below the row top, the
                        ' same spacing Print_Determine_RowHeight counts with.
                        e.Graphics.DrawString(Text, Font, SolidBrushBlack, CSng(X_Start + X_Tmp), CSng(Y_Start + Side * RowHeightConst * e.Graphics.MeasureString("XX", Font).Height))
                        Exit Do
                    Else
                        If Mid(Data(m), CharPosn, 1) = " " Or Mid(Data(m), CharPosn, 1) = "-" Then
                            Posn = CharPosn
                        End If
                        If Text = "" Then
                            Text = Mid(Data(m), CharPosn, 1)
                        Else
                            Text = Text & Mid(Data(m), CharPosn, 1)
                        End If
                        ' When the text reaches the column width it is split. With a break point,
                        ' the part up to and including it is drawn and the rest carries on.
                        ' Example: "Rent house" fills up at "Rent hous", so "Rent " is drawn and
                        ' "hous" continues. Without a break point the whole text is drawn and
                        ' restarts empty.
                        If e.Graphics.MeasureString(Text, Font).Width >= ColWidth(m) Then
                            If Posn > 0 Then
                                Del = Mid(Text, 1, Posn)
                                Text = Mid(Text, Posn + 1)
                                Posn = 0
                            Else
                                Del = Text
                                Text = ""
                            End If
                            e.Graphics.DrawString(Del, Font, SolidBrushBlack, CSng(X_Start + X_Tmp), CSng(Y_Start + Side * RowHeightConst * e.Graphics.MeasureString("XX", Font).Height))
                            Side = Side + 1
                        End If
                        CharPosn = CharPosn + 1
                    End If
                Loop
            End If
            ' The next column starts at the sum of the widths so far.
            X_Tmp = X_Tmp + ColWidth(m)
        Next
        Y_Start = Y_Start + RowHeight
        ' Disposes the two brushes and the pen created in this method.
        SolidBrushTmp.Dispose()
        SolidBrushBlack.Dispose()
        PrintPen.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the height of the tallest column. Each column needs 1.2 times the "XX" height per
    ''' line, with one extra line for every wrap or line break. For example, an "XX" height of 15
    ''' and a column that wraps twice gives 15 × 3 × 1.2 = 54. The result is an Integer, so
    ''' fractions are rounded.
    ''' </summary>
    Public Function Print_Determine_RowHeight(ByVal ColWidth() As Single, ByVal Data() As String, ByVal Font As Font, sender As Object, ByVal e As PrintPageEventArgs) As Integer
        ' Starts at one line, so a row is never lower than one "XX" line times 1.2.
        Dim RowHeight As Single = e.Graphics.MeasureString("XX", Font).Height * 1.2 'Used to hold the height of the row
        Dim AddHeight As Integer
        Dim Posn As Integer
        Dim Text As String
        Dim Side As Integer, CharPosn As Integer
        ' Here Side is the column index; each column is measured with the same wrapping rule
        ' Print_Row draws with, so the row height and the drawn lines agree.
        For Side = 0 To UBound(Data)
            CharPosn = 1
            Posn = 0
            AddHeight = 0
            Text = ""
            Do
                If CharPosn = Len(Data(Side)) + 1 Then
                    Exit Do
                Else
                    ' Records the last space or hyphen as a break point, as Print_Row does.
                    If Mid(Data(Side), CharPosn, 1) = " " Or Mid(Data(Side), CharPosn, 1) = "-" Then
                        Posn = CharPosn
                    End If
                    If Text = "" Then
                        Text = Mid(Data(Side), CharPosn, 1)
                    Else
                        Text = Text & Mid(Data(Side), CharPosn, 1)
                    End If
                    'Increase rowheight for linebreak (counted at its LF: Mono's TextBox stores a
                    'line break as LF alone, .NET's as CR LF)
                    If Mid(Data(Side), CharPosn, 1) = vbLf Then
                        AddHeight = AddHeight + 1
                        Text = ""
                        Posn = 0
                    End If
                    'Increase rowheight if text longer than cell width
                    If e.Graphics.MeasureString(Text, Font).Width >= ColWidth(Side) Then
                        If Posn > 0 Then
                            Text = Mid(Text, Posn + 1)
                            Posn = 0
                        Else
                            Text = ""
                        End If
                        AddHeight = AddHeight + 1
                    End If
                    CharPosn = CharPosn + 1
                End If
            Loop
            ' Keeps the largest column height so far.
            If e.Graphics.MeasureString("XX", Font).Height * (1 + AddHeight) * 1.2 > RowHeight Then
                RowHeight = e.Graphics.MeasureString("XX", Font).Height * (1 + AddHeight) * 1.2
            End If
        Next
        Return RowHeight
    End Function
    ''' <summary>
    ''' The chart group is enabled in the store build, or with the full version. Disabling it makes
    ''' every chart checkbox report Enabled False, which btnPrint_Click and PrintPage test, so no
    ''' chart is printed.
    ''' </summary>
    Public Sub SetFullVersion_MainPrint()
        If Not WinStore Then
            If MainOptions.FullVersion = True Then
                grpCharts.Enabled = True
            Else
                grpCharts.Enabled = False
            End If
        Else
            grpCharts.Enabled = True
        End If
    End Sub
End Class
