Imports System.IO
Imports System.Xml

Module mdlDataInOut

    ''' <summary>
    ''' Caption passed to the message boxes raised by the write routines and by the format and open
    ''' errors of Read_CSV_DEF; the other message boxes in this module show no caption.
    ''' </summary>
    Public MsgTitle As String = "Haushaltsbuch 9.0"
    ''' <summary>
    ''' The path ends with a backslash, so callers append names such as "Currencies.csv",
    ''' "IntervHist.csv", "HBDaten" or "Backup" directly. Create_Folders makes sure the folder and
    ''' both subfolders exist.
    ''' </summary>
    Public HomePath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\HouseholdAccountingBook\"
    ''' <summary>
    ''' MainOptions_Read forces MainOptions.FullVersion to True when this is "CD" or "ST". With "DL"
    ''' the flag stored in the options file is kept as read.
    ''' </summary>
    Public SoftwareType As String = "DL"     '"ST" = Download Trial; "CD" = CD-Version; "DL" = Download (Current Month Exchange-Rates)
    Public MasterPassword As String = "<MASTER_PASSWORD>"     'Password to unlock the full Version for SoftwareType = DL
    Public FullVersionPrice As String = "5.49"       'Price of the full Version
    Public WinStore As Boolean = False
    Public LinkToDocumentationMainPath As String = "http://www.budget-docs.example/"
    ''' <summary>
    ''' Filled by MainOptions_Read, either from the options file or from defaults, and persisted by
    ''' MainOptions_Write. ReadIn_Currencies reads BaseCurr, DefCurr and CurrentExchRate from it, so
    ''' the options must be loaded before the currencies.
    ''' </summary>
    Public MainOptions As Opt
    ''' <summary>
    ''' After ReadIn_Currencies, each Factor is the worth of one unit of that currency in the base
    ''' currency, and the base currency itself has factor 1. Write_Currencies stores the array in
    ''' that form.
    ''' </summary>
    Public Currencies() As Curr
    ''' <summary>
    ''' Filled by Categ_ReadIn from a file or by Categ_Initialize with language defaults.
    ''' Categ_Write and Categ_ReadIn rely on each category's SubCateg list ending with a "break"
    ''' entry.
    ''' </summary>
    Public CategInc() As Categ
    Public CategExpFix() As Categ
    Public CategExpVar() As Categ
    ''' <summary>
    ''' Filled by GraphicOptions_ReadIn, which sizes both color arrays to ten entries before reading
    ''' or defaulting them.
    ''' </summary>
    Public GraphicOptions As GraphicOpt
    Public FormMain As frmMain
    Public FormEvaluation As frmEvaluation

    ''' <summary>
    ''' Declared without a type. MainOptions_Read uses this and MainFrmDefWidth as the start size of
    ''' the main window when no options can be read.
    ''' </summary>
    Public MainFrmDefHeight = 740
    Public MainFrmDefWidth = 1150
    Public HistoryCount = 25        'Number of entries per history re-call
    Public CalcPosX As Single = 200
    Public CalcPosY As Single = 200
    Public CalcWidth As Single = 280
    Public CalcHeight As Single = 360
    Public CurrCalcPosX As Single = 240
    Public CurrCalcPosY As Single = 240

    ''' <summary>
    ''' HBData_Read and HBData_ImportBackup_70 replace this instance with a new seven-column table
    ''' (ID, Category, Sub category, Remarks, Date, Amount, Currency), so anything holding a
    ''' reference from before a reload still points at the old object.
    ''' </summary>
    Public TableIncome As New DataTable("Income")               'Datatable income
    Public TableIncomeView As New DataTable("IncomeView")       'Datatable income for presentation
    Public TableExpFix As New DataTable("ExpFix")               'Datatable fixed   expenses
    Public TableExpFixView As New DataTable("ExpFixView")       'Datatable fixed   expenses for presentation
    Public TableExpVar As New DataTable("ExpVar")               'Datatable variable expenses
    Public TableExpVarView As New DataTable("ExpVarView")       'Datatable variable expenses for presentation
    ''' <summary>
    ''' Rebuilt by ReadIn_IntervalHistory with the columns LastCount (Int32) and IntervString, and
    ''' saved by Write_IntervalHistory.
    ''' </summary>
    Public TableIntervHist As New DataTable("IntervHist")       'Datatable interval history (when average monthly values where calculated)
    ''' <summary>
    ''' Rebuilt by Read_HBRewPoints with the columns Name, Date, Balance, Link and Notes.
    ''' </summary>
    Public TableRewPoints As New DataTable("RewardPoints")      'Datatable Loyalty-/Reward-Points
    Public TableRewPointsView As New DataTable("RewardPointsView")  'Datatable Loyalty-/Reward-Points for presentation
    ''' <summary>
    ''' Read_CarryOverIncExpFix replaces the carry-over tables through its ByRef parameter and
    ''' reuses their TableName. The new tables have Category to Currency plus Interval, but no ID
    ''' column.
    ''' </summary>
    Public TableCarryOverIncome As New DataTable("CarryOverIncome")                 'Datatable income to carry over
    Public TableCarryOverIncomeView As New DataTable("CarryOverIncomeView")         'Datatable income to carry over for presentation
    Public TableCarryOverExpFix As New DataTable("CarryOverExpFix")                 'Datatable fixed expenses to carry over
    Public TableCarryOverExpFixView As New DataTable("CarryOverExpFixView")         'Datatable fixed expenses to carry over for presentation
    Public TableCarryOverIncCurrent As New DataTable("CarryOverIncomeCurrent")      'Datatable current selected income to carry over
    Public TableCarryOverExpFixCurrent As New DataTable("CarryOverExpFixCurrent")   'Datatable current selected fixed expenses to carry over

    'Define relative width of columns
    Public DefWidthColCateg As Single = 0.25            'Column Category
    ''' <summary>
    ''' These starting values are overwritten by Define_DefColumnWidth, which MainOptions_Read calls
    ''' with the stored Remarks flag before the values are copied into the MainOptions widths.
    ''' </summary>
    Public DefWidthColSubCateg As Single = 0.25         'Column Sub-Category
    Public DefWidthColRemarks As Single = 0             'Column Remarks
    Public DefWidthColDate As Single = 0.18             'Column Date
    Public DefWidthColAmount As Single = 0.16           'Column Amount
    Public DefWidthColCurr As Single = 0.13             'Column Currency
    Public DefWidthColRewName As Single = 0.33          'Column Loyalty-/Reward-Points Name
    Public DefWidthColRewBalance As Single = 0.2        'Column Loyalty-/Reward-Points Balance
    Public DefWidthColRewLink As Single = 0.44          'Column Loyalty-/Reward-Points Link
    Public DefWidthColCategCO As Single = 0.2           'Column Category when displaying CarryOver values
    Public DefWidthColSubCategCO As Single = 0.2        'Column Sub-Category when displaying CarryOver values
    Public DefWidthColRemarksCO As Single = 0.1         'Column Remarks when displaying CarryOver values
    Public DefWidthColDateCO As Single = 0.15           'Column Date when displaying CarryOver values
    Public DefWidthColAmountCO As Single = 0.15         'Column Amount when displaying CarryOver values
    Public DefWidthColCurrCO As Single = 0.1            'Column Currency when displaying CarryOver values
    Public DefWidthColIntervCO As Single = 0.1          'Column Interval when displaying CarryOver values

    'Structure for saving the main program options
    Public Structure Opt
        ''' <summary>
        ''' Compared against "Deutsch" and "English" (and "Espanol" in Read_CSV_DEF) to choose
        ''' message texts and default category names. Any other value takes the same branch as
        ''' English.
        ''' </summary>
        Dim Language As String
        Dim Remarks As Boolean
        ''' <summary>
        ''' MainOptions_Read resets both coordinates to 150 if either lies outside the primary
        ''' screen. MainOptions_Write stores the form's live location, not these fields.
        ''' </summary>
        Dim StartPosX As Single
        Dim StartPosY As Single
        Dim IsFullScreen As Boolean
        Dim StartWidth As Single
        Dim StartHeight As Single
        ''' <summary>
        ''' Declared without a type, so it holds whatever MainOptions_Read assigns: a Single from
        ''' CSng, or the integer 2 in the defaults branch.
        ''' </summary>
        Dim SelTimeFrame
        ''' <summary>
        ''' Only the Name is persisted. On every read Factor is set to 1 and the date to today,
        ''' because all other factors are expressed relative to this currency.
        ''' </summary>
        Dim BaseCurr As Curr            'Base currency
        ''' <summary>
        ''' Name, factor and date are all persisted. When CurrentExchRate is True, ReadIn_Currencies
        ''' overwrites the factor and date with the current values for this currency name.
        ''' </summary>
        Dim DefCurr As Curr             'Default currency to be displayed (currency of the account)
        Dim CurrentExchRate As Boolean  'Determine if currencies are always shown with the current exchange-rate
        Dim SaveColWidth As Boolean     'Determine if individual user changed column widths are saved
        Dim SelectedTab As String       'Tabulator selected in the last program run
        Dim PasswordActive As Boolean   'Determine if password is set
        Dim Password As String          'If password is set, we store it here
        Dim SaveDefaultIncExp As Boolean    'Determine if default income/fixed expenses should be saved when data is exported
        Dim ShowRewardPoints As Boolean     'Determine if reward/loyalty points are shown
        Dim CarryOverInc As Boolean         'Determine if cash income will be carried over to the next month
        Dim CarryOverExpFix As Boolean      'Determine if fixed expenses will be carried over to the next month
        ''' <summary>
        ''' Defaults to the user's documents folder (SpecialFolder.Personal) when no options file
        ''' can be read.
        ''' </summary>
        Dim CurrentPath As String           'Current path holds the directory where data was read in at last time (Either HomePath or the USB-Path)
        Dim BackUpPath As String            'Backup path holds the directory where we put potential backups (Either HomePath or the USB-Path)
        Dim FullVersion As Boolean          'Which version is to be used
        'Relative column widths Income in main window
        Dim ColWidthInc_Categ As Single     'Column Category
        Dim ColWidthInc_SubCateg As Single  'Column Sub-Category
        Dim ColWidthInc_Remarks As Single   'Column Remarks
        Dim ColWidthInc_Date As Single      'Column Date
        Dim ColWidthInc_Amount As Single    'Column Amount
        Dim ColWidthInc_Curr As Single      'Column Currency
        'Relative column widths Expenses (fixed) in main window
        Dim ColWidthExpFix_Categ As Single     'Column Category
        Dim ColWidthExpFix_SubCateg As Single  'Column Sub-Category
        Dim ColWidthExpFix_Remarks As Single   'Column Remarks
        Dim ColWidthExpFix_Date As Single      'Column Date
        Dim ColWidthExpFix_Amount As Single    'Column Amount
        Dim ColWidthExpFix_Curr As Single      'Column Currency
        'Relative column widths Expenses (variable) in main window
        Dim ColWidthExpVar_Categ As Single     'Column Category
        Dim ColWidthExpVar_SubCateg As Single  'Column Sub-Category
        Dim ColWidthExpVar_Remarks As Single   'Column Remarks
        Dim ColWidthExpVar_Date As Single      'Column Date
        Dim ColWidthExpVar_Amount As Single    'Column Amount
        Dim ColWidthExpVar_Curr As Single      'Column Currency
        'Relative column widths Loyalty-/Reward-Points in main window
        Dim ColWidthRewName As Single       'Column Loyalty-/Reward Name
        Dim ColWidthRewBalance As Single    'Column Loyalty-/Reward Balance
        Dim ColWidthRewLink As Single       'Column Loyalty-/Reward Link
        'Relative column widths Cash from last month Income in main window
        Dim ColWidthIncCO_Categ As Single     'Column Category
        Dim ColWidthIncCO_SubCateg As Single  'Column Sub-Category
        Dim ColWidthIncCO_Remarks As Single   'Column Remarks
        Dim ColWidthIncCO_Date As Single      'Column Date
        Dim ColWidthIncCO_Amount As Single    'Column Amount
        Dim ColWidthIncCO_Curr As Single      'Column Currency
        Dim ColWidthIncCO_Interv As Single    'Column Interval
        'Relative column widths Fixed expenses from last month in main window
        Dim ColWidthExpFixCO_Categ As Single     'Column Category
        Dim ColWidthExpFixCO_SubCateg As Single  'Column Sub-Category
        Dim ColWidthExpFixCO_Remarks As Single   'Column Remarks
        Dim ColWidthExpFixCO_Date As Single      'Column Date
        Dim ColWidthExpFixCO_Amount As Single    'Column Amount
        Dim ColWidthExpFixCO_Curr As Single      'Column Currency
        Dim ColWidthExpFixCO_Interv As Single    'Column Interval
        'Settings main window table sort order
        Dim SortIncColumn As Integer        'Sort order column income entries
        ''' <summary>
        ''' Directions hold the integer form of the grid's SortOrder (in WinForms 0 None, 1
        ''' Ascending, 2 Descending). MainOptions_Write writes 1 for both column and direction when
        ''' a grid has no sorted column.
        ''' </summary>
        Dim SortIncDirection As Integer     'Sort order direction income entries
        Dim SortExpFixColumn As Integer     'Sort order column fixed expenses entries
        Dim SortExpFixDirection As Integer  'Sort order direction fixed expenses entries
        Dim SortExpVarColumn As Integer     'Sort order column variable expenses entries
        Dim SortExpVarDirection As Integer  'Sort order direction variable expenses entries
        Dim SortRewColumn As Integer        'Sort order column Loyalty-/Reward-Points entries
        Dim SortRewDirection As Integer     'Sort order direction Loyalty-/Reward-Points entries
        'Settings print options
        Dim PrintTableSummary As Boolean    'Default setting for printing summary table
        Dim PrintTableAllItems As Boolean   'Default setting for printing every single item
        Dim PrintTableAllItemsSort As Integer   'Default setting for printing every single item sorted by ...
        Dim PrintFontName As String         'Print font
        Dim PrintFontSize As Single         'Print font size
        Dim PrintFontStyle As Integer       'Print font style
        Dim PrintGridLines As Boolean       'Show grid lines
        Dim PrintGraphOverviewTotal As Boolean      'Print overview total
        Dim PrintGraphOverviewMonthly As Boolean    'Print overview monthly
        Dim PrintGraphDistrInc As Boolean           'Print distribution income  categories
        Dim PrintGraphDistrExpFix As Boolean        'Print distribution fixed expenses categories
        Dim PrintGraphDistrExpVar As Boolean        'Print distribution variable expenses categories
        Dim PrintGraphDistrExpAll As Boolean        'Print distribution variable and fixed expenses categories
        Dim PrintGraphDistribution As Boolean       'Print distribution
        Dim PrintGraphDevelopment As Boolean        'Print development
        Dim PrintGraphDistrPieChart As Boolean      'Print distribution pie chart
    End Structure

    ''' <summary>
    ''' What Factor means depends on the stage. The built-in and online rates are units per euro;
    ''' after ReadIn_Currencies rebases them, Factor is the base-currency value of one unit. For
    ''' example, with base USD the euro gets 1.0791.
    ''' </summary>
    Public Structure Curr           'Currency structure
        Dim Name As String          'Currency name
        Dim Factor As Double        'Conversion factor to base-currency
        Dim CurrencyDate As Date    'Date the currency was updated
    End Structure

    ''' <summary>
    ''' SubCateg and DefVal are parallel arrays of equal length: DefVal(ii) belongs to SubCateg(ii).
    ''' The last pair carries the name "break". DefVal is read through CSng, so it has single
    ''' precision despite being Double.
    ''' </summary>
    Public Structure Categ          'Category structure
        Dim Name As String          'Category
        Dim SubCateg() As String    'Sub-Category
        Dim DefVal() As Double      'Default value if income/fixed expenses are used next time
    End Structure

    ''' <summary>
    ''' Every member is written by GraphicOptions_Write and read back in the same order by
    ''' GraphicOptions_ReadIn. Both color arrays hold ten entries.
    ''' </summary>
    Public Structure GraphicOpt
        'Overall general options
        Dim OvervTotal As Boolean                'Default setting for showing total
        Dim DistrExpAll As Boolean               'Default setting for showing fixed and variable expenses
        Dim LinkGraphToTable As Boolean               'Default setting for linking graphs to tables
        Dim PrintPortrait As Boolean             'Default setting for the print-layout: Portrait
        'Overview
        Dim OvervShowValues As Boolean           'Default setting to show the values in the overview graphics
        Dim OvervShadow As Boolean               'Default setting to show the shadow in the overview graphics
        Dim OvervBackgroundCol As Color          'Default background color overview graphics
        Dim OvervColumnCol_1 As Color            'Default color Income
        Dim OvervColumnCol_2 As Color            'Default color fixed expenses
        Dim OvervColumnCol_3 As Color            'Default color variable expenses
        Dim OvervColumnCol_4 As Color            'Default color result
        'Distribution
        Dim ExpShowValues As Boolean             'View values in "Distribution fixed expenses"
        Dim ExpShadow As Boolean                 'View shadow in "Distribution fixed expenses"
        Dim ExpBackgroundCol As Color            'Background color "Distribution fixed expenses"
        Dim ExpChartType As Boolean              'Chart type (pie-, column chart)
        ''' <summary>
        ''' Ten entries once GraphicOptions_ReadIn has run. In the defaults branch Initialize_Colors
        ''' fills them from its ten-color palette.
        ''' </summary>
        Dim ExpDistrColors() As Color            'Colors for the distribution of fixed expenses
        'Development
        Dim DevBackgroundCol As Color            'Default background color development graphics
        Dim DevDistrColors() As Color            'Distribution of the colors the different categories are to be displayed with, in the development
        Dim DevGridLines As Boolean              'Defines if gridlines schould be displayed
    End Structure
#Region "Basic file- and directory- functions"

    ''' <summary>
    ''' When HomePath is missing, it and both subfolders are created. Otherwise only a missing
    ''' HBDaten or Backup subfolder is added. When all three exist, calling it again changes
    ''' nothing.
    ''' </summary>
    Public Sub Create_Folders()

        'This procedure creates the default directory
        If Directory.Exists(HomePath) = False Then
            Directory.CreateDirectory(HomePath)
            Directory.CreateDirectory(HomePath & "HBDaten")
            Directory.CreateDirectory(HomePath & "Backup")
        Else
            If Directory.Exists(HomePath & "HBDaten") = False Then Directory.CreateDirectory(HomePath & "HBDaten")
            If Directory.Exists(HomePath & "Backup") = False Then Directory.CreateDirectory(HomePath & "Backup")
        End If

    End Sub

    ''' <summary>
    ''' Every setting is a length-prefixed string written by BinaryWriter.Write(String) and
    ''' converted back with CBool, CSng, CInt or CDate. The strings must be consumed in exactly the
    ''' order MainOptions_Write produces them, one per field. A truncated file, an unconvertible
    ''' value or an empty file lands in the Catch, which replaces every field with defaults. The
    ''' Finally step always runs.
    ''' </summary>
    Public Sub MainOptions_Read(Path As String)

        ' A culture name such as "de-DE". Its first two letters choose the default language and
        ' the full name chooses the default base currency.
        Dim StandardCult As String = System.Globalization.CultureInfo.CurrentCulture.ToString()

        'Define the streams
        Dim FStream As New FileStream(Path, FileMode.OpenOrCreate, FileAccess.Read)
        Dim BinReader As New BinaryReader(FStream)

        Try
            'READ
            MainOptions.Language = BinReader.ReadString()
            MainOptions.Remarks = CBool(BinReader.ReadString())
            MainOptions.StartPosX = CSng(BinReader.ReadString())
            MainOptions.StartPosY = CSng(BinReader.ReadString())
            MainOptions.IsFullScreen = CBool(BinReader.ReadString())
            MainOptions.StartWidth = CSng(BinReader.ReadString())
            MainOptions.StartHeight = CSng(BinReader.ReadString())
            MainOptions.SelTimeFrame = CSng(BinReader.ReadString())
            MainOptions.BaseCurr.Name = BinReader.ReadString()
            ' The base factor is never stored, because every other factor is relative to it.
            MainOptions.BaseCurr.Factor = 1
            MainOptions.BaseCurr.CurrencyDate = Date.Today
            MainOptions.DefCurr.Name = BinReader.ReadString()
            ' Read through CSng, so the Double field receives a single-precision value.
            MainOptions.DefCurr.Factor = CSng(BinReader.ReadString())
            MainOptions.DefCurr.CurrencyDate = CDate(BinReader.ReadString())
            MainOptions.CurrentExchRate = CBool(BinReader.ReadString())
            MainOptions.CurrentPath = BinReader.ReadString()
            MainOptions.BackUpPath = BinReader.ReadString()
            MainOptions.FullVersion = CBool(BinReader.ReadString())
            MainOptions.SaveColWidth = CBool(BinReader.ReadString())
            ' Must run here: after Remarks is known and before the SaveColWidth fallback below,
            ' because that fallback copies the DefWidth values this call sets.
            Define_DefColumnWidth(MainOptions.Remarks)
            MainOptions.SelectedTab = BinReader.ReadString()
            MainOptions.PasswordActive = CBool(BinReader.ReadString())
            MainOptions.Password = BinReader.ReadString()
            MainOptions.SaveDefaultIncExp = CBool(BinReader.ReadString())
            MainOptions.ShowRewardPoints = CBool(BinReader.ReadString())
            MainOptions.CarryOverInc = CBool(BinReader.ReadString())
            MainOptions.CarryOverExpFix = CBool(BinReader.ReadString())
            MainOptions.ColWidthInc_Categ = CSng(BinReader.ReadString())
            MainOptions.ColWidthInc_SubCateg = CSng(BinReader.ReadString())
            MainOptions.ColWidthInc_Remarks = CSng(BinReader.ReadString())
            MainOptions.ColWidthInc_Date = CSng(BinReader.ReadString())
            MainOptions.ColWidthInc_Amount = CSng(BinReader.ReadString())
            MainOptions.ColWidthInc_Curr = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFix_Categ = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFix_SubCateg = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFix_Remarks = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFix_Date = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFix_Amount = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFix_Curr = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpVar_Categ = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpVar_SubCateg = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpVar_Remarks = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpVar_Date = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpVar_Amount = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpVar_Curr = CSng(BinReader.ReadString())
            MainOptions.ColWidthRewName = CSng(BinReader.ReadString())
            MainOptions.ColWidthRewBalance = CSng(BinReader.ReadString())
            MainOptions.ColWidthRewLink = CSng(BinReader.ReadString())
            MainOptions.ColWidthIncCO_Categ = CSng(BinReader.ReadString())
            MainOptions.ColWidthIncCO_SubCateg = CSng(BinReader.ReadString())
            MainOptions.ColWidthIncCO_Remarks = CSng(BinReader.ReadString())
            MainOptions.ColWidthIncCO_Date = CSng(BinReader.ReadString())
            MainOptions.ColWidthIncCO_Amount = CSng(BinReader.ReadString())
            MainOptions.ColWidthIncCO_Curr = CSng(BinReader.ReadString())
            MainOptions.ColWidthIncCO_Interv = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFixCO_Categ = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFixCO_SubCateg = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFixCO_Remarks = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFixCO_Date = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFixCO_Amount = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFixCO_Curr = CSng(BinReader.ReadString())
            MainOptions.ColWidthExpFixCO_Interv = CSng(BinReader.ReadString())

            'Set the Column widths to defaults in case saving widths is disabled
            If MainOptions.SaveColWidth = False Then
                MainOptions.ColWidthInc_Categ = DefWidthColCateg
                MainOptions.ColWidthInc_SubCateg = DefWidthColSubCateg
                MainOptions.ColWidthInc_Remarks = DefWidthColRemarks
                MainOptions.ColWidthInc_Date = DefWidthColDate
                MainOptions.ColWidthInc_Amount = DefWidthColAmount
                MainOptions.ColWidthInc_Curr = DefWidthColCurr
                MainOptions.ColWidthExpFix_Categ = DefWidthColCateg
                MainOptions.ColWidthExpFix_SubCateg = DefWidthColSubCateg
                MainOptions.ColWidthExpFix_Remarks = DefWidthColRemarks
                MainOptions.ColWidthExpFix_Date = DefWidthColDate
                MainOptions.ColWidthExpFix_Amount = DefWidthColAmount
                MainOptions.ColWidthExpFix_Curr = DefWidthColCurr
                MainOptions.ColWidthExpVar_Categ = DefWidthColCateg
                MainOptions.ColWidthExpVar_SubCateg = DefWidthColSubCateg
                MainOptions.ColWidthExpVar_Remarks = DefWidthColRemarks
                MainOptions.ColWidthExpVar_Date = DefWidthColDate
                MainOptions.ColWidthExpVar_Amount = DefWidthColAmount
                MainOptions.ColWidthExpVar_Curr = DefWidthColCurr
                MainOptions.ColWidthRewName = DefWidthColRewName
                MainOptions.ColWidthRewBalance = DefWidthColRewBalance
                MainOptions.ColWidthRewLink = DefWidthColRewLink
                MainOptions.ColWidthIncCO_Categ = DefWidthColCategCO
                MainOptions.ColWidthIncCO_SubCateg = DefWidthColSubCategCO
                MainOptions.ColWidthIncCO_Remarks = DefWidthColRemarksCO
                MainOptions.ColWidthIncCO_Date = DefWidthColDateCO
                MainOptions.ColWidthIncCO_Amount = DefWidthColAmountCO
                MainOptions.ColWidthIncCO_Curr = DefWidthColCurrCO
                MainOptions.ColWidthIncCO_Interv = DefWidthColIntervCO
                MainOptions.ColWidthExpFixCO_Categ = DefWidthColCategCO
                MainOptions.ColWidthExpFixCO_SubCateg = DefWidthColSubCategCO
                MainOptions.ColWidthExpFixCO_Remarks = DefWidthColRemarksCO
                MainOptions.ColWidthExpFixCO_Date = DefWidthColDateCO
                MainOptions.ColWidthExpFixCO_Amount = DefWidthColAmountCO
                MainOptions.ColWidthExpFixCO_Curr = DefWidthColCurrCO
                MainOptions.ColWidthExpFixCO_Interv = DefWidthColIntervCO
            End If

            'Table sort order
            MainOptions.SortIncColumn = CInt(BinReader.ReadString())
            MainOptions.SortIncDirection = CInt(BinReader.ReadString())
            MainOptions.SortExpFixColumn = CInt(BinReader.ReadString())
            MainOptions.SortExpFixDirection = CInt(BinReader.ReadString())
            MainOptions.SortExpVarColumn = CInt(BinReader.ReadString())
            MainOptions.SortExpVarDirection = CInt(BinReader.ReadString())
            MainOptions.SortRewColumn = CInt(BinReader.ReadString())
            MainOptions.SortRewDirection = CInt(BinReader.ReadString())

            'Print options
            MainOptions.PrintTableSummary = CBool(BinReader.ReadString())
            MainOptions.PrintTableAllItems = CBool(BinReader.ReadString())
            MainOptions.PrintTableAllItemsSort = CInt(BinReader.ReadString())
            MainOptions.PrintFontName = BinReader.ReadString()
            MainOptions.PrintFontSize = CSng(BinReader.ReadString())
            MainOptions.PrintFontStyle = CInt(BinReader.ReadString())
            MainOptions.PrintGridLines = CBool(BinReader.ReadString())
            MainOptions.PrintGraphOverviewTotal = CBool(BinReader.ReadString())
            MainOptions.PrintGraphOverviewMonthly = CBool(BinReader.ReadString())
            MainOptions.PrintGraphDistrInc = CBool(BinReader.ReadString())
            MainOptions.PrintGraphDistrExpFix = CBool(BinReader.ReadString())
            MainOptions.PrintGraphDistrExpVar = CBool(BinReader.ReadString())
            MainOptions.PrintGraphDistrExpAll = CBool(BinReader.ReadString())
            MainOptions.PrintGraphDistribution = CBool(BinReader.ReadString())
            MainOptions.PrintGraphDevelopment = CBool(BinReader.ReadString())
            MainOptions.PrintGraphDistrPieChart = CBool(BinReader.ReadString())

        Catch ex As Exception
            'Test the culture, then set the language
            Select Case StandardCult.Substring(0, 2)
                ' Example: "en-GB" gives English, while "fr-CA" gives Deutsch here even though the
                ' currency switch below gives it CAD.
                Case "en"
                    MainOptions.Language = "English"
                Case Else
                    MainOptions.Language = "Deutsch"
            End Select
            MainOptions.Remarks = False
            MainOptions.StartPosX = 150
            MainOptions.StartPosY = 150
            MainOptions.IsFullScreen = False
            MainOptions.StartWidth = MainFrmDefWidth
            MainOptions.StartHeight = MainFrmDefHeight
            MainOptions.SelTimeFrame = 2
            ' The full culture name picks the base currency. For example, "en-US" gives USD, while
            ' "de-CH" or "ja-JP" fall to EUR because only the listed cultures have their own
            ' entry.
            Select Case StandardCult
                Case "fr-CA", "en-CA"
                    MainOptions.BaseCurr.Name = "CAD"
                Case "en-US"
                    MainOptions.BaseCurr.Name = "USD"
                Case "en-GB"
                    MainOptions.BaseCurr.Name = "GBP"
                Case "en-AU"
                    MainOptions.BaseCurr.Name = "AUD"
                Case Else
                    MainOptions.BaseCurr.Name = "EUR"
            End Select
            MainOptions.BaseCurr.Factor = 1
            MainOptions.BaseCurr.CurrencyDate = Date.Today
            MainOptions.DefCurr.Name = MainOptions.BaseCurr.Name
            MainOptions.DefCurr.Factor = MainOptions.BaseCurr.Factor
            MainOptions.DefCurr.CurrencyDate = MainOptions.BaseCurr.CurrencyDate
            MainOptions.CurrentExchRate = False
            ' The backup path points at the Backup subfolder that Create_Folders makes under
            ' HomePath.
            MainOptions.CurrentPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            MainOptions.BackUpPath = HomePath & "Backup"
            MainOptions.FullVersion = False
            MainOptions.SaveColWidth = True
            ' Remarks was set to False just above, so the no-remarks default set is copied below:
            ' Category 0.25, Sub-Category 0.25, Remarks 0.
            Define_DefColumnWidth(MainOptions.Remarks)
            MainOptions.SelectedTab = "tabIncome"
            MainOptions.PasswordActive = False
            MainOptions.Password = ""
            MainOptions.SaveDefaultIncExp = True
            MainOptions.ShowRewardPoints = False
            MainOptions.CarryOverInc = False
            MainOptions.CarryOverExpFix = False
            MainOptions.ColWidthInc_Categ = DefWidthColCateg
            MainOptions.ColWidthInc_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthInc_Remarks = DefWidthColRemarks
            MainOptions.ColWidthInc_Date = DefWidthColDate
            MainOptions.ColWidthInc_Amount = DefWidthColAmount
            MainOptions.ColWidthInc_Curr = DefWidthColCurr
            MainOptions.ColWidthExpFix_Categ = DefWidthColCateg
            MainOptions.ColWidthExpFix_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthExpFix_Remarks = DefWidthColRemarks
            MainOptions.ColWidthExpFix_Date = DefWidthColDate
            MainOptions.ColWidthExpFix_Amount = DefWidthColAmount
            MainOptions.ColWidthExpFix_Curr = DefWidthColCurr
            MainOptions.ColWidthExpVar_Categ = DefWidthColCateg
            MainOptions.ColWidthExpVar_SubCateg = DefWidthColSubCateg
            MainOptions.ColWidthExpVar_Remarks = DefWidthColRemarks
            MainOptions.ColWidthExpVar_Date = DefWidthColDate
            MainOptions.ColWidthExpVar_Amount = DefWidthColAmount
            MainOptions.ColWidthExpVar_Curr = DefWidthColCurr
            MainOptions.ColWidthRewName = DefWidthColRewName
            MainOptions.ColWidthRewBalance = DefWidthColRewBalance
            MainOptions.ColWidthRewLink = DefWidthColRewLink
            MainOptions.ColWidthIncCO_Categ = DefWidthColCategCO
            MainOptions.ColWidthIncCO_SubCateg = DefWidthColSubCategCO
            MainOptions.ColWidthIncCO_Remarks = DefWidthColRemarksCO
            MainOptions.ColWidthIncCO_Date = DefWidthColDateCO
            MainOptions.ColWidthIncCO_Amount = DefWidthColAmountCO
            MainOptions.ColWidthIncCO_Curr = DefWidthColCurrCO
            MainOptions.ColWidthIncCO_Interv = DefWidthColIntervCO
            MainOptions.ColWidthExpFixCO_Categ = DefWidthColCategCO
            MainOptions.ColWidthExpFixCO_SubCateg = DefWidthColSubCategCO
            MainOptions.ColWidthExpFixCO_Remarks = DefWidthColRemarksCO
            MainOptions.ColWidthExpFixCO_Date = DefWidthColDateCO
            MainOptions.ColWidthExpFixCO_Amount = DefWidthColAmountCO
            MainOptions.ColWidthExpFixCO_Curr = DefWidthColCurrCO
            MainOptions.ColWidthExpFixCO_Interv = DefWidthColIntervCO
            MainOptions.SortIncColumn = 1           '"Date"
            MainOptions.SortIncDirection = 1        '"Ascending"
            MainOptions.SortExpFixColumn = 1        '"Date"
            MainOptions.SortExpFixDirection = 1     '"Ascending"
            MainOptions.SortExpVarColumn = 1        '"Date"
            MainOptions.SortExpVarDirection = 1     '"Ascending"
            MainOptions.SortRewColumn = 1           '"Date"
            MainOptions.SortRewDirection = 1        '"Ascending"

            MainOptions.PrintTableSummary = True
            MainOptions.PrintTableAllItems = True
            MainOptions.PrintTableAllItemsSort = 0      '"Date"
            MainOptions.PrintFontName = "Arial"
            MainOptions.PrintFontSize = 9.75
            MainOptions.PrintFontStyle = 0      'Normal
            MainOptions.PrintGridLines = False
            MainOptions.PrintGraphOverviewTotal = True
            MainOptions.PrintGraphOverviewMonthly = True
            MainOptions.PrintGraphDistrInc = True
            MainOptions.PrintGraphDistrExpFix = True
            MainOptions.PrintGraphDistrExpVar = True
            MainOptions.PrintGraphDistrExpAll = True
            MainOptions.PrintGraphDistribution = True
            MainOptions.PrintGraphDevelopment = True
            MainOptions.PrintGraphDistrPieChart = True
        Finally
            'Close the streams
            BinReader.Close()

            'CD- and Trial-Versions always run as full version
            If (SoftwareType = "CD" Or SoftwareType = "ST") Then MainOptions.FullVersion = True
            'If the position is negative, or cannot be seen on the screen
            If MainOptions.StartPosX < 0 Or MainOptions.StartPosY < 0 Or MainOptions.StartPosX > Screen.PrimaryScreen.Bounds.Size.Width Or MainOptions.StartPosY > Screen.PrimaryScreen.Bounds.Size.Height Then
                ' Example: a stored X of -8, or a Y greater than the primary screen height, resets
                ' both coordinates to 150. Width and height are not checked.
                MainOptions.StartPosX = 150
                MainOptions.StartPosY = 150
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the three entry tables and fills them from ReadDirectory &amp;
    ''' "HBDaten\Data*_90.csv". ReadDirectory must therefore end with a path separator. Each file
    ''' needs a header line with seven fields. A missing file leaves its table empty without any
    ''' message.
    ''' </summary>
    Public Sub HBData_Read(ReadDirectory As String)

        'Definite the income table
        TableIncome = New DataTable("Income")
        TableIncome.Columns.Add("ID")
        TableIncome.Columns.Add("Category")
        TableIncome.Columns.Add("Sub category")
        TableIncome.Columns.Add("Remarks")
        TableIncome.Columns.Add("Date")
        TableIncome.Columns.Add("Amount")
        TableIncome.Columns.Add("Currency")
        'Definite the fixed expenses table
        TableExpFix = New DataTable("ExpFix")
        TableExpFix.Columns.Add("ID")
        TableExpFix.Columns.Add("Category")
        TableExpFix.Columns.Add("Sub category")
        TableExpFix.Columns.Add("Remarks")
        TableExpFix.Columns.Add("Date")
        TableExpFix.Columns.Add("Amount")
        TableExpFix.Columns.Add("Currency")
        'Definite the variable expenses table
        TableExpVar = New DataTable("ExpVar")
        TableExpVar.Columns.Add("ID")
        TableExpVar.Columns.Add("Category")
        TableExpVar.Columns.Add("Sub category")
        TableExpVar.Columns.Add("Remarks")
        TableExpVar.Columns.Add("Date")
        TableExpVar.Columns.Add("Amount")
        TableExpVar.Columns.Add("Currency")
        'Define the columns
        TableIncome.Columns(0).DataType = GetType(System.Int64)
        TableIncome.Columns(4).DataType = GetType(System.DateTime)
        TableIncome.Columns(5).DataType = GetType(System.Double)
        TableExpFix.Columns(0).DataType = GetType(System.Int64)
        TableExpFix.Columns(4).DataType = GetType(System.DateTime)
        TableExpFix.Columns(5).DataType = GetType(System.Double)
        TableExpVar.Columns(0).DataType = GetType(System.Int64)
        TableExpVar.Columns(4).DataType = GetType(System.DateTime)
        TableExpVar.Columns(5).DataType = GetType(System.Double)
        'Read in the data for the three different tables
        Read_CSV_DEF(TableIncome, ReadDirectory & "HBDaten\DataIncome_90.csv", False, ";")
        Read_CSV_DEF(TableExpFix, ReadDirectory & "HBDaten\DataExpFix_90.csv", False, ";")
        Read_CSV_DEF(TableExpVar, ReadDirectory & "HBDaten\DataExpVar_90.csv", False, ";")

    End Sub

    ''' <summary>
    ''' Imports the older six-column layout, which has no Remarks column. The _70 files are read
    ''' into temporary tables, the three module tables are replaced by empty seven-column ones, and
    ''' the rows are copied across. Whatever the module tables held before is discarded.
    ''' </summary>
    Public Sub HBData_ImportBackup_70(ReadDirectory As String)

        Dim TempIncome As New DataTable
        Dim TempExpFix As New DataTable
        Dim TempExpVar As New DataTable

        'Definite the income table
        TempIncome = New DataTable("TempIncome70")
        TempIncome.Columns.Add("ID")
        TempIncome.Columns.Add("Category")
        TempIncome.Columns.Add("Sub category")
        TempIncome.Columns.Add("Date")
        TempIncome.Columns.Add("Amount")
        TempIncome.Columns.Add("Currency")
        'Definite the fixed expenses table
        TempExpFix = New DataTable("TempExpFix70")
        TempExpFix.Columns.Add("ID")
        TempExpFix.Columns.Add("Category")
        TempExpFix.Columns.Add("Sub category")
        TempExpFix.Columns.Add("Date")
        TempExpFix.Columns.Add("Amount")
        TempExpFix.Columns.Add("Currency")
        'Definite the variable expenses table
        TempExpVar = New DataTable("TempExpVar70")
        TempExpVar.Columns.Add("ID")
        TempExpVar.Columns.Add("Category")
        TempExpVar.Columns.Add("Sub category")
        TempExpVar.Columns.Add("Date")
        TempExpVar.Columns.Add("Amount")
        TempExpVar.Columns.Add("Currency")
        'Define the columns
        TempIncome.Columns(0).DataType = GetType(System.Int64)
        TempIncome.Columns(3).DataType = GetType(System.DateTime)
        TempIncome.Columns(4).DataType = GetType(System.Double)
        TempExpFix.Columns(0).DataType = GetType(System.Int64)
        TempExpFix.Columns(3).DataType = GetType(System.DateTime)
        TempExpFix.Columns(4).DataType = GetType(System.Double)
        TempExpVar.Columns(0).DataType = GetType(System.Int64)
        TempExpVar.Columns(3).DataType = GetType(System.DateTime)
        TempExpVar.Columns(4).DataType = GetType(System.Double)
        'Read In the data for the three different tables
        Read_CSV_DEF(TempIncome, ReadDirectory & "HBDaten\DataIncome_70.csv", False, ";")
        Read_CSV_DEF(TempExpFix, ReadDirectory & "HBDaten\DataExpFix_70.csv", False, ";")
        Read_CSV_DEF(TempExpVar, ReadDirectory & "HBDaten\DataExpVar_70.csv", False, ";")

        'Define the columns in target table
        TableIncome.Columns(0).DataType = GetType(System.Int64)
        TableIncome.Columns(4).DataType = GetType(System.DateTime)
        TableIncome.Columns(5).DataType = GetType(System.Double)
        TableExpFix.Columns(0).DataType = GetType(System.Int64)
        TableExpFix.Columns(4).DataType = GetType(System.DateTime)
        TableExpFix.Columns(5).DataType = GetType(System.Double)
        TableExpVar.Columns(0).DataType = GetType(System.Int64)
        TableExpVar.Columns(4).DataType = GetType(System.DateTime)
        TableExpVar.Columns(5).DataType = GetType(System.Double)

        'Definite the income table
        TableIncome = New DataTable("Income")
        TableIncome.Columns.Add("ID")
        TableIncome.Columns.Add("Category")
        TableIncome.Columns.Add("Sub category")
        TableIncome.Columns.Add("Remarks")
        TableIncome.Columns.Add("Date")
        TableIncome.Columns.Add("Amount")
        TableIncome.Columns.Add("Currency")
        'Definite the fixed expenses table
        TableExpFix = New DataTable("ExpFix")
        TableExpFix.Columns.Add("ID")
        TableExpFix.Columns.Add("Category")
        TableExpFix.Columns.Add("Sub category")
        TableExpFix.Columns.Add("Remarks")
        TableExpFix.Columns.Add("Date")
        TableExpFix.Columns.Add("Amount")
        TableExpFix.Columns.Add("Currency")
        'Definite the variable expenses table
        TableExpVar = New DataTable("ExpVar")
        TableExpVar.Columns.Add("ID")
        TableExpVar.Columns.Add("Category")
        TableExpVar.Columns.Add("Sub category")
        TableExpVar.Columns.Add("Remarks")
        TableExpVar.Columns.Add("Date")
        TableExpVar.Columns.Add("Amount")
        TableExpVar.Columns.Add("Currency")
        'Define the columns
        TableIncome.Columns(0).DataType = GetType(System.Int64)
        TableIncome.Columns(4).DataType = GetType(System.DateTime)
        TableIncome.Columns(5).DataType = GetType(System.Double)
        TableExpFix.Columns(0).DataType = GetType(System.Int64)
        TableExpFix.Columns(4).DataType = GetType(System.DateTime)
        TableExpFix.Columns(5).DataType = GetType(System.Double)
        TableExpVar.Columns(0).DataType = GetType(System.Int64)
        TableExpVar.Columns(4).DataType = GetType(System.DateTime)
        TableExpVar.Columns(5).DataType = GetType(System.Double)

        'Now copy the data
        TransferTable_70_Int_90(TempIncome, TableIncome)
        TransferTable_70_Int_90(TempExpFix, TableExpFix)
        TransferTable_70_Int_90(TempExpVar, TableExpVar)

    End Sub

    ''' <summary>
    ''' Builds the currency table in up to three layers: built-in rates, then Currencies.csv, then
    ''' the online euro reference-rate XML feed. Each later source that loads is passed to
    ''' TransferCurr. Failures of the file or the feed are swallowed, so the earlier layer stays in
    ''' effect. Uses MainOptions, so MainOptions_Read must run first.
    ''' </summary>
    Public Sub ReadIn_Currencies()

        Dim Path As String = HomePath & "Currencies.csv"
        Dim Url As String = "http://www.ecb.europa.eu/stats/eurofxref/eurofxref-daily.xml"
        Dim DefFact As Double = 1
        Dim PathReadIn() As String
        Dim TempCurr() As Curr = Nothing
        Dim ReadInString As String = ""
        Dim i As Integer = 0


        'Get Base currency
        ReDim Currencies(32)    'Create list of currencies
        Currencies(0).Name = "EUR"
        Currencies(0).Factor = 1
        Currencies(1).Name = "USD"
        Currencies(1).Factor = 1.0791
        Currencies(2).Name = "JPY"
        Currencies(2).Factor = 117.54
        Currencies(3).Name = "BGN"
        Currencies(3).Factor = 1.9558
        Currencies(4).Name = "CZK"
        Currencies(4).Factor = 27.603
        Currencies(5).Name = "DKK"
        Currencies(5).Factor = 7.466
        Currencies(6).Name = "GBP"
        Currencies(6).Factor = 0.878
        Currencies(7).Name = "HUF"
        Currencies(7).Factor = 365.24
        Currencies(8).Name = "PLN"
        Currencies(8).Factor = 4.5643
        Currencies(9).Name = "RON"
        Currencies(9).Factor = 4.8335
        Currencies(10).Name = "SEK"
        Currencies(10).Factor = 10.9788
        Currencies(11).Name = "CHF"
        Currencies(11).Factor = 1.056
        Currencies(12).Name = "ISK"
        Currencies(12).Factor = 155.5
        Currencies(13).Name = "NOK"
        Currencies(13).Factor = 11.4845
        Currencies(14).Name = "HRK"
        Currencies(14).Factor = 7.6255
        Currencies(15).Name = "RUB"
        Currencies(15).Factor = 82.481
        Currencies(16).Name = "TRY"
        Currencies(16).Factor = 7.3136
        Currencies(17).Name = "AUD"
        Currencies(17).Factor = 1.779
        Currencies(18).Name = "BRL"
        Currencies(18).Factor = 5.7056
        Currencies(19).Name = "CAD"
        Currencies(19).Factor = 1.528
        Currencies(20).Name = "CNY"
        Currencies(20).Factor = 7.6519
        Currencies(21).Name = "HKD"
        Currencies(21).Factor = 8.3651
        Currencies(22).Name = "IDR"
        Currencies(22).Factor = 17710.73
        Currencies(23).Name = "ILS"
        Currencies(23).Factor = 3.9144
        Currencies(24).Name = "INR"
        Currencies(24).Factor = 82.106
        Currencies(25).Name = "KRW"
        Currencies(25).Factor = 1326.04
        Currencies(26).Name = "MXN"
        Currencies(26).Factor = 27.0896
        Currencies(27).Name = "MYR"
        Currencies(27).Factor = 4.7097
        Currencies(28).Name = "NZD"
        Currencies(28).Factor = 1.82
        Currencies(29).Name = "PHP"
        Currencies(29).Factor = 54.667
        Currencies(30).Name = "SGD"
        Currencies(30).Factor = 1.548
        Currencies(31).Name = "THB"
        Currencies(31).Factor = 35.459
        Currencies(32).Name = "ZAR"
        Currencies(32).Factor = 20.3534

        ' DefFact becomes the euro rate of the base currency. If the base is not in the list,
        ' DefFact stays 1 and all factors remain relative to the euro.
        For i = 0 To UBound(Currencies)
            'Check if base currency fits with default currency
            If MainOptions.BaseCurr.Name = Currencies(i).Name Then DefFact = Currencies(i).Factor
        Next

        'Recalculate the conversion factors with factor base currency Euro to base-currency
        For i = 0 To UBound(Currencies)
            ' Worked example with base USD, so DefFact is 1.0791. EUR gives 1.0791 / 1 = 1.0791
            ' (one euro is worth 1.0791 USD), JPY gives 1.0791 / 117.54 ≈ 0.00918, and USD itself
            ' gives 1.
            Currencies(i).Factor = DefFact / Currencies(i).Factor
            ' A fixed built-in date marks these as fallback rates.
            Currencies(i).CurrencyDate = New Date(2020, 4, 6)
        Next

        'Now try to read in the new data
        Try
            'Open the file
            Dim FStream As New FileStream(Path, FileMode.Open, FileAccess.Read)
            'Create an instance of StreamReader to read from the FStream.
            Dim BinReader As New StreamReader(FStream)
            ' The inner Try keeps every currency parsed before a bad line. The outer Try covers a
            ' missing or unopenable file, in which case TempCurr stays Nothing when it reaches
            ' TransferCurr.
            Try
                'Read first Line
                ReadInString = BinReader.ReadLine()
                'Split string first line
                PathReadIn = Split(ReadInString, ";")
                ' The first line must split into exactly three fields, Name;Factor;Date, which is
                ' the header-less format Write_Currencies writes. These factors are taken as
                ' stored, without the DefFact rebasing applied to the other two sources.
                If UBound(PathReadIn) = 2 Then
                    ReDim TempCurr(0)
                    TempCurr(0).Name = PathReadIn(0)
                    TempCurr(0).Factor = CDbl(PathReadIn(1))
                    TempCurr(0).CurrencyDate = CDate(PathReadIn(2))
                    i = 1
                    'Loop through the lines in file
                    Do
                        'Read second line
                        ReadInString = BinReader.ReadLine()
                        ' ReadLine returns Nothing at end of file, and VB compares Nothing equal
                        ' to "", so the loop ends at end of file or at the first blank line.
                        If ReadInString = "" Then Exit Do
                        PathReadIn = Nothing
                        PathReadIn = Split(ReadInString, ";")
                        ' Grows the array by one per line, so the index i and UBound(TempCurr)
                        ' stay equal after each step.
                        ReDim Preserve TempCurr(UBound(TempCurr) + 1)
                        TempCurr(i).Name = PathReadIn(0)
                        TempCurr(i).Factor = CDbl(PathReadIn(1))
                        TempCurr(i).CurrencyDate = CDate(PathReadIn(2))
                        i += 1
                    Loop
                End If
            Catch ex As Exception
                'Nothing to do here
            End Try
            BinReader.Close()
        Catch ex As Exception
            'Nothing to do here
        End Try

        'Transfer the values from ReadIn
        TransferCurr(Currencies, TempCurr)

        'Now try to read in the values from the XML-file
        'Try reading the ReadIn file
        Try
            ' XmlReader.Create with a URL downloads the feed. Any network or parse error falls
            ' into the silent Catch below, leaving the built-in and file rates in place.
            Using MyXmlReader As XmlReader = XmlReader.Create(Url)
                'Move to the current data node
                MyXmlReader.MoveToContent()
                'Read lines from the Xml-object
                Dim Node As XNode = XNode.ReadFrom(MyXmlReader)

                ' The node's text is split on line feeds and searched as plain text, one line per
                ' rate entry, rather than navigated as XML.
                Dim XmlLines() As String = Split(Node.ToString, vbLf)
                Dim StartPosCurrency As Integer = -1, StartPosRate As Integer = -1
                Dim StartPostemp As Integer = -1
                Dim ReadText As String = ""

                'Try reading the ReadIn file
                If UBound(XmlLines) > 0 Then
                    'Read and convert the Currency-Data
                    ReDim TempCurr(0)
                    ' The feed's rates are per euro and contain no euro entry, so the euro is
                    ' added first with factor 1.
                    TempCurr(0).Name = "EUR"
                    TempCurr(0).Factor = 1
                    TempCurr(0).CurrencyDate = Today
                    For i = 0 To UBound(XmlLines)
                        StartPosCurrency = -1 : StartPosRate = -1
                        ' Only lines containing both "currency" and "rate" count. For example,
                        ' <Cube currency="USD" rate="1.0791"/> qualifies, while lines with only a
                        ' time attribute are skipped.
                        StartPosCurrency = XmlLines(i).IndexOf("currency")
                        StartPosRate = XmlLines(i).IndexOf("rate")
                        If StartPosCurrency > -1 And StartPosRate > -1 Then
                            ReDim Preserve TempCurr(UBound(TempCurr) + 1)
                            'First the currency
                            StartPostemp = StartPosCurrency
                            Do
                                If StartPostemp > XmlLines(i).Length - 1 Then Exit Do
                                If XmlLines(i).Substring(StartPostemp, 1) = Chr(34) Then
                                    ' Takes the three characters after the first quote that
                                    ' follows "currency". In the example above this gives "USD",
                                    ' so currency names are assumed to be three letters long.
                                    TempCurr(UBound(TempCurr)).Name = XmlLines(i).Substring(StartPostemp + 1, 3)
                                    Exit Do
                                End If
                                StartPostemp += 1
                            Loop
                            'Then the ratio
                            StartPostemp = StartPosRate
                            Do
                                If StartPostemp > XmlLines(i).Length - 1 Then Exit Do
                                If XmlLines(i).Substring(StartPostemp, 1) = Chr(34) Then
                                    StartPostemp += 1
                                    ReadText = ""
                                    ' Collects characters up to the closing quote. In the example
                                    ' this gives "1.0791".
                                    Do
                                        If XmlLines(i).Substring(StartPostemp, 1) = Chr(34) Then Exit Do
                                        ReadText &= XmlLines(i).Substring(StartPostemp, 1)
                                        StartPostemp += 1
                                    Loop
                                    ' Val always reads '.' as the decimal separator, whatever the
                                    ' culture, so "1.0791" stays 1.0791 on a German system. Text
                                    ' that Val cannot read yields 0.
                                    TempCurr(UBound(TempCurr)).Factor = Val(ReadText)
                                    Exit Do
                                End If
                                StartPostemp += 1
                            Loop
                            'Finally the date
                            TempCurr(UBound(TempCurr)).CurrencyDate = Today
                        End If
                    Next
                    'Recalculate the factors to base-currency
                    For i = 0 To UBound(TempCurr)
                        ' DefFact only changes if the base currency appears in the feed. Otherwise
                        ' it keeps the per-euro value found in the built-in pass.
                        If MainOptions.BaseCurr.Name = TempCurr(i).Name Then DefFact = TempCurr(i).Factor
                    Next
                    'Recalculate the conversion factors with factor base currency Euro to base-currency
                    For i = 0 To UBound(TempCurr)
                        ' Same rebasing as for the built-in table. Example with base GBP at 0.878
                        ' per euro: USD at 1.0791 becomes 0.878 / 1.0791 ≈ 0.8136 pounds per
                        ' dollar.
                        TempCurr(i).Factor = DefFact / TempCurr(i).Factor
                    Next
                    'Now save the currencies we just read in where the names match (This makes it compatible to new Currencies)
                    TransferCurr(Currencies, TempCurr)
                End If
            End Using
        Catch ex As Exception
            'Nothing to do here
        End Try


        ' Only with CurrentExchRate does the default currency follow the latest table. Otherwise
        ' DefCurr keeps the factor and date read from the options file. The loop stops at the
        ' first name match.
        If MainOptions.CurrentExchRate Then
            'Assign the Default Currency Factor and date
            For i = 0 To UBound(Currencies)
                'Check if default currency has to be updated
                If Currencies(i).Name = MainOptions.DefCurr.Name Then
                    MainOptions.DefCurr.Factor = Currencies(i).Factor
                    MainOptions.DefCurr.CurrencyDate = Currencies(i).CurrencyDate
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' True turns "&lt;br&gt;" markers into spaces. A missing file leaves the history table empty
    ''' with its two columns defined.
    ''' </summary>
    Public Sub ReadIn_IntervalHistory()

        Dim Path As String = HomePath & "IntervHist.csv"

        'Definite the interval history table
        TableIntervHist = New DataTable("IntervHist")
        TableIntervHist.Columns.Add("LastCount")
        TableIntervHist.Columns.Add("IntervString")
        TableIntervHist.Columns(0).DataType = GetType(System.Int32)
        Read_CSV_DEF(TableIntervHist, Path, True, ";")

    End Sub

    ''' <summary>
    ''' The binary format is a Name string followed by (DefVal, SubCateg) string pairs until a
    ''' SubCateg equals "break", repeated until end of file. If the file is missing, the caller's
    ''' array is left untouched.
    ''' </summary>
    Public Sub Categ_ReadIn(ByRef Category() As Categ, Path As String)

        Dim i As Integer, ii As Integer, ReadInString As String

        If File.Exists(Path) = False Then Exit Sub

        'Open the file for reading only.
        Dim FStream As New FileStream(Path, FileMode.Open, FileAccess.Read)
        Dim ReadBin As New BinaryReader(FStream)

        Try
            'Read the contents of the file into a char array.
            i = 0
            ' Cleared only after the file is known to exist, so an empty file yields Nothing while
            ' a missing file keeps the previous categories.
            Category = Nothing
            ' PeekChar returns -1 at end of stream. It is checked only between categories, so a
            ' file ending inside a category raises EndOfStreamException and keeps the partial
            ' category in the array.
            Do Until ReadBin.PeekChar = -1
                ReadInString = ReadBin.ReadString
                ReDim Preserve Category(i)
                Category(i).Name = ReadInString
                ii = 0
                Do
                    ReDim Preserve Category(i).SubCateg(ii)
                    ReDim Preserve Category(i).DefVal(ii)
                    ' Example stream "Salary", "0", "break" gives one category named Salary with
                    ' DefVal(0) = 0 and SubCateg(0) = "break", that is, no real sub-category.
                    Category(i).DefVal(ii) = CSng(ReadBin.ReadString)
                    ReadInString = ReadBin.ReadString
                    Category(i).SubCateg(ii) = ReadInString
                    ' The "break" sentinel is stored in the array too, so each fully read category
                    ' has at least one entry, and Categ_Write writes it back.
                    If ReadInString = "break" Then Exit Do
                    ii += 1
                Loop
                i += 1
            Loop
        Catch ex As EndOfStreamException
            ' Only EndOfStreamException is caught. Other errors, such as an unconvertible DefVal,
            ' go to the caller after Finally closes the reader.
            ReadBin.Close()
            Exit Sub
        Finally
            'Close the streams.
            ReadBin.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Date is typed DateTime and Balance Double, while Name, Link and Notes stay strings. False
    ''' keeps "&lt;br&gt;" as line breaks in the notes.
    ''' </summary>
    Public Sub Read_HBRewPoints(Path As String)

        'Define the datatable RewardPoints
        TableRewPoints = New DataTable("RewardPoints")
        TableRewPoints.Columns.Add("Name")
        TableRewPoints.Columns.Add("Date")
        TableRewPoints.Columns.Add("Balance")
        TableRewPoints.Columns.Add("Link")
        TableRewPoints.Columns.Add("Notes")
        TableRewPoints.Columns(1).DataType = GetType(System.DateTime)
        TableRewPoints.Columns(2).DataType = GetType(System.Double)
        Read_CSV_DEF(TableRewPoints, Path, False, ";")

    End Sub

    ''' <summary>
    ''' Reads Tabelle.TableName before replacing the table, so the caller must pass an existing
    ''' table. The ByRef parameter then receives a new seven-column instance. True turns
    ''' "&lt;br&gt;" markers into spaces.
    ''' </summary>
    Public Sub Read_CarryOverIncExpFix(ByRef Tabelle As DataTable, Path As String)

        Dim TempRow As DataRow = Nothing

        'Define the Table columns
        Tabelle = New DataTable(Tabelle.TableName)
        Tabelle.Columns.Add("Category")
        Tabelle.Columns.Add("Sub category")
        Tabelle.Columns.Add("Remarks")
        Tabelle.Columns.Add("Date")
        Tabelle.Columns.Add("Amount")
        Tabelle.Columns.Add("Currency")
        Tabelle.Columns.Add("Interval")
        ' Date and Amount are typed before reading, so those file fields must convert to DateTime
        ' and Double or the read stops at that line.
        Tabelle.Columns(3).DataType = GetType(System.DateTime)
        Tabelle.Columns(4).DataType = GetType(System.Double)
        'Read in the data

        Read_CSV_DEF(Tabelle, Path, True, ";")


    End Sub

    ''' <summary>
    ''' The read order mirrors GraphicOptions_Write: four general flags, the overview flags and five
    ''' colors, the distribution flags, background, chart type and ten colors, then the development
    ''' background, ten colors and the grid-lines flag. Any failure, including an empty or newly
    ''' created file, sets every option to defaults.
    ''' </summary>
    Public Sub GraphicOptions_ReadIn(Path As String)

        Dim i As Integer = -1

        'Define size on the array
        ReDim GraphicOptions.ExpDistrColors(9)
        ReDim GraphicOptions.DevDistrColors(9)

        'Define the streams
        Dim FStream As New FileStream(Path, FileMode.OpenOrCreate, FileAccess.Read)
        Dim BinReader As New BinaryReader(FStream)

        Try
            'Reading from File
            GraphicOptions.OvervTotal = CBool(BinReader.ReadString)
            GraphicOptions.DistrExpAll = CBool(BinReader.ReadString)
            GraphicOptions.LinkGraphToTable = CBool(BinReader.ReadString)
            GraphicOptions.PrintPortrait = CBool(BinReader.ReadString)
            'Overview
            GraphicOptions.OvervShowValues = CBool(BinReader.ReadString)
            GraphicOptions.OvervShadow = CBool(BinReader.ReadString)
            ' FromHtml accepts the "#rrggbb" or named-color strings that ColorTranslator.ToHtml
            ' wrote.
            GraphicOptions.OvervBackgroundCol = ColorTranslator.FromHtml(BinReader.ReadString)
            GraphicOptions.OvervColumnCol_1 = ColorTranslator.FromHtml(BinReader.ReadString)
            GraphicOptions.OvervColumnCol_2 = ColorTranslator.FromHtml(BinReader.ReadString)
            GraphicOptions.OvervColumnCol_3 = ColorTranslator.FromHtml(BinReader.ReadString)
            GraphicOptions.OvervColumnCol_4 = ColorTranslator.FromHtml(BinReader.ReadString)
            'Expenses
            GraphicOptions.ExpShowValues = CBool(BinReader.ReadString)
            GraphicOptions.ExpShadow = CBool(BinReader.ReadString)
            GraphicOptions.ExpBackgroundCol = ColorTranslator.FromHtml(BinReader.ReadString)
            GraphicOptions.ExpChartType = CBool(BinReader.ReadString)
            For i = 0 To UBound(GraphicOptions.ExpDistrColors)
                GraphicOptions.ExpDistrColors(i) = ColorTranslator.FromHtml(BinReader.ReadString)
            Next
            'Development
            GraphicOptions.DevBackgroundCol = ColorTranslator.FromHtml(BinReader.ReadString)
            For i = 0 To UBound(GraphicOptions.DevDistrColors)
                GraphicOptions.DevDistrColors(i) = ColorTranslator.FromHtml(BinReader.ReadString)
            Next
            GraphicOptions.DevGridLines = CBool(BinReader.ReadString)
        Catch ex As Exception
            ' The four default overview colors are the same values as the first four palette
            ' entries in Initialize_Colors.
            GraphicOptions.OvervTotal = True
            GraphicOptions.DistrExpAll = False
            GraphicOptions.LinkGraphToTable = True
            GraphicOptions.PrintPortrait = True
            'Overview
            GraphicOptions.OvervShowValues = True
            GraphicOptions.OvervShadow = True
            GraphicOptions.OvervBackgroundCol = Color.White
            GraphicOptions.OvervColumnCol_1 = ColorTranslator.FromHtml("#d73c1e")
            GraphicOptions.OvervColumnCol_2 = ColorTranslator.FromHtml("#1e95d5")
            GraphicOptions.OvervColumnCol_3 = ColorTranslator.FromHtml("#97e330")
            GraphicOptions.OvervColumnCol_4 = ColorTranslator.FromHtml("#e3e030")
            'Expenses
            GraphicOptions.ExpShowValues = True
            GraphicOptions.ExpShadow = True
            GraphicOptions.ExpBackgroundCol = Color.White
            GraphicOptions.ExpChartType = True
            Initialize_Colors(GraphicOptions.ExpDistrColors)
            'Development
            GraphicOptions.DevBackgroundCol = Color.White
            Initialize_Colors(GraphicOptions.DevDistrColors)
            GraphicOptions.DevGridLines = True
        Finally
            'Close the streams
            BinReader.Close()

        End Try

    End Sub

    ''' <summary>
    ''' FileMode.Create truncates the file. One string per field is then written in exactly the
    ''' order MainOptions_Read consumes. FormMain must be assigned, because its location, size and
    ''' grids are read outside any Try. Numbers, booleans and dates go through CStr, so they read
    ''' back with CSng, CBool and CDate under the same culture.
    ''' </summary>
    Public Sub MainOptions_Write(Path As String)

        'Define the streams
        Dim FStream As New FileStream(Path, FileMode.Create, FileAccess.Write)
        Dim BinWriter As New BinaryWriter(FStream)

        'Now write away
        BinWriter.Write(MainOptions.Language)
        BinWriter.Write(CStr(MainOptions.Remarks))
        'Window size and -position
        BinWriter.Write(CStr(FormMain.Location.X))
        BinWriter.Write(CStr(FormMain.Location.Y))
        If FormMain.WindowState = FormWindowState.Maximized Then
            BinWriter.Write(CStr(True))
        Else
            BinWriter.Write(CStr(False))
        End If
        BinWriter.Write(CStr(FormMain.Width))
        BinWriter.Write(CStr(FormMain.Height))
        BinWriter.Write(CStr(MainOptions.SelTimeFrame))
        BinWriter.Write(MainOptions.BaseCurr.Name)
        BinWriter.Write(MainOptions.DefCurr.Name)
        BinWriter.Write(CStr(MainOptions.DefCurr.Factor))
        BinWriter.Write(CStr(MainOptions.DefCurr.CurrencyDate))
        BinWriter.Write(CStr(MainOptions.CurrentExchRate))
        BinWriter.Write(MainOptions.CurrentPath)
        BinWriter.Write(MainOptions.BackUpPath)
        BinWriter.Write(CStr(MainOptions.FullVersion))
        'Column Widths
        BinWriter.Write(CStr(MainOptions.SaveColWidth))
        ' Each alternative writes exactly one string, keeping the field count constant.
        ' "tabIncome" is written when the selected tab cannot be read.
        Try : BinWriter.Write(FormMain.tabTableMain.SelectedTab.Name) : Catch ex As Exception : BinWriter.Write("tabIncome") : End Try
        BinWriter.Write(CStr(MainOptions.PasswordActive))
        BinWriter.Write(MainOptions.Password)
        BinWriter.Write(CStr(MainOptions.SaveDefaultIncExp))
        BinWriter.Write(CStr(MainOptions.ShowRewardPoints))
        BinWriter.Write(CStr(MainOptions.CarryOverInc))
        BinWriter.Write(CStr(MainOptions.CarryOverExpFix))
        BinWriter.Write(CStr(MainOptions.ColWidthInc_Categ))
        BinWriter.Write(CStr(MainOptions.ColWidthInc_SubCateg))
        BinWriter.Write(CStr(MainOptions.ColWidthInc_Remarks))
        BinWriter.Write(CStr(MainOptions.ColWidthInc_Date))
        BinWriter.Write(CStr(MainOptions.ColWidthInc_Amount))
        BinWriter.Write(CStr(MainOptions.ColWidthInc_Curr))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFix_Categ))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFix_SubCateg))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFix_Remarks))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFix_Date))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFix_Amount))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFix_Curr))
        BinWriter.Write(CStr(MainOptions.ColWidthExpVar_Categ))
        BinWriter.Write(CStr(MainOptions.ColWidthExpVar_SubCateg))
        BinWriter.Write(CStr(MainOptions.ColWidthExpVar_Remarks))
        BinWriter.Write(CStr(MainOptions.ColWidthExpVar_Date))
        BinWriter.Write(CStr(MainOptions.ColWidthExpVar_Amount))
        BinWriter.Write(CStr(MainOptions.ColWidthExpVar_Curr))
        BinWriter.Write(CStr(MainOptions.ColWidthRewName))
        BinWriter.Write(CStr(MainOptions.ColWidthRewBalance))
        BinWriter.Write(CStr(MainOptions.ColWidthRewLink))
        BinWriter.Write(CStr(MainOptions.ColWidthIncCO_Categ))
        BinWriter.Write(CStr(MainOptions.ColWidthIncCO_SubCateg))
        BinWriter.Write(CStr(MainOptions.ColWidthIncCO_Remarks))
        BinWriter.Write(CStr(MainOptions.ColWidthIncCO_Date))
        BinWriter.Write(CStr(MainOptions.ColWidthIncCO_Amount))
        BinWriter.Write(CStr(MainOptions.ColWidthIncCO_Curr))
        BinWriter.Write(CStr(MainOptions.ColWidthIncCO_Interv))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFixCO_Categ))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFixCO_SubCateg))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFixCO_Remarks))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFixCO_Date))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFixCO_Amount))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFixCO_Curr))
        BinWriter.Write(CStr(MainOptions.ColWidthExpFixCO_Interv))
        Try
            ' SortedColumn is Nothing for an unsorted grid, which throws before either value is
            ' written. The Catch then writes 1 and 1, so each grid always contributes exactly two
            ' strings.
            BinWriter.Write(CStr(FormMain.dgvIncome.SortedColumn.Index))
            BinWriter.Write(CStr(CInt(FormMain.dgvIncome.SortOrder)))
        Catch ex As Exception
            BinWriter.Write(CStr(1))
            BinWriter.Write(CStr(1))
        End Try
        Try
            BinWriter.Write(CStr(FormMain.dgvExpFix.SortedColumn.Index))
            BinWriter.Write(CStr(CInt(FormMain.dgvExpFix.SortOrder)))
        Catch ex As Exception
            BinWriter.Write(CStr(1))
            BinWriter.Write(CStr(1))
        End Try
        Try
            BinWriter.Write(CStr(FormMain.dgvExpVar.SortedColumn.Index))
            BinWriter.Write(CStr(CInt(FormMain.dgvExpVar.SortOrder)))
        Catch ex As Exception
            BinWriter.Write(CStr(1))
            BinWriter.Write(CStr(1))
        End Try
        ' The reward grid is queried only when it is shown. Otherwise the same placeholder pair
        ' keeps the stream aligned with MainOptions_Read.
        If MainOptions.ShowRewardPoints Then
            Try
                BinWriter.Write(CStr(FormMain.dgvRewPoints.SortedColumn.Index))
                BinWriter.Write(CStr(CInt(FormMain.dgvRewPoints.SortOrder)))
            Catch ex As Exception
                BinWriter.Write(CStr(1))
                BinWriter.Write(CStr(1))
            End Try
        Else
            BinWriter.Write(CStr(1))
            BinWriter.Write(CStr(1))
        End If
        BinWriter.Write(CStr(MainOptions.PrintTableSummary))
        BinWriter.Write(CStr(MainOptions.PrintTableAllItems))
        BinWriter.Write(CStr(MainOptions.PrintTableAllItemsSort))
        BinWriter.Write(MainOptions.PrintFontName)
        BinWriter.Write(CStr(MainOptions.PrintFontSize))
        BinWriter.Write(CStr(MainOptions.PrintFontStyle))
        BinWriter.Write(CStr(MainOptions.PrintGridLines))
        BinWriter.Write(CStr(MainOptions.PrintGraphOverviewTotal))
        BinWriter.Write(CStr(MainOptions.PrintGraphOverviewMonthly))
        BinWriter.Write(CStr(MainOptions.PrintGraphDistrInc))
        BinWriter.Write(CStr(MainOptions.PrintGraphDistrExpFix))
        BinWriter.Write(CStr(MainOptions.PrintGraphDistrExpVar))
        BinWriter.Write(CStr(MainOptions.PrintGraphDistrExpAll))
        BinWriter.Write(CStr(MainOptions.PrintGraphDistribution))
        BinWriter.Write(CStr(MainOptions.PrintGraphDevelopment))
        BinWriter.Write(CStr(MainOptions.PrintGraphDistrPieChart))
        'Close the stream
        BinWriter.Close()

    End Sub

    ''' <summary>
    ''' Writes one UTF-8 line per currency as Name;Factor;Date, with no header, which is what
    ''' ReadIn_Currencies expects from its very first line. Does nothing before Currencies has been
    ''' built. Write errors are shown in a message box.
    ''' </summary>
    Public Sub Write_Currencies()

        Dim Path As String = HomePath & "Currencies.csv"

        Dim i As Integer = 0, Zeile As String = ""
        Dim WriteBin As StreamWriter = Nothing

        If IsNothing(Currencies) = False Then
            Try
                'Open the file for writing
                Dim FStream As New FileStream(Path, FileMode.Create, FileAccess.Write)
                WriteBin = New StreamWriter(FStream, System.Text.Encoding.UTF8)
                'Now write out the currency array to the file
                For i = 0 To UBound(Currencies)
                    ' CStr follows the current culture, so a factor may be written as "0,00918" on
                    ' a German system. That does not clash with the ';' delimiter, and CDbl reads
                    ' it back under the same culture.
                    Zeile = Currencies(i).Name & ";" & CStr(Currencies(i).Factor) & ";" & CStr(Currencies(i).CurrencyDate)
                    WriteBin.WriteLine(Zeile)
                Next
                'Close the streams
                WriteBin.Close()
            Catch ex As Exception
                Try
                    If WriteBin IsNot Nothing Then WriteBin.Close()
                Catch
                End Try
                MessageBox.Show(ex.Message, MsgTitle)
            End Try
        End If

    End Sub

    Public Sub Write_IntervalHistory()

        Dim Path As String = HomePath & "IntervHist.csv"
        Dim IsErrorTxt As Boolean = False

        'Write away the interval history
        Write_CSV(TableIntervHist, Path, ";", IsErrorTxt)

    End Sub

    ''' <summary>
    ''' A Nothing array produces an empty file. Otherwise each category's name is followed by its
    ''' (DefVal, SubCateg) pairs, including the trailing "break" pair, which Categ_ReadIn needs to
    ''' close each category. SubCateg and DefVal must have the same length.
    ''' </summary>
    Public Sub Categ_Write(Category() As Categ, Path As String)

        Dim i As Integer, ii As Integer

        'Define the streams
        Dim FStream As New FileStream(Path, FileMode.Create, FileAccess.Write)
        Dim BinWriter As New BinaryWriter(FStream)
        'Now write away
        If IsNothing(Category) = False Then
            For i = 0 To UBound(Category)
                BinWriter.Write(Category(i).Name)
                For ii = 0 To UBound(Category(i).SubCateg)
                    ' DefVal comes before SubCateg within each pair, the order Categ_ReadIn reads
                    ' them in.
                    BinWriter.Write(CStr(Category(i).DefVal(ii)))
                    BinWriter.Write(Category(i).SubCateg(ii))
                Next
            Next
        End If
        'Close the stream
        BinWriter.Close()

    End Sub

    Public Sub GraphicOptions_Write(Path As String)

        Dim i As Integer = -1

        'Define the streams
        Dim FStream As New FileStream(Path, FileMode.Create, FileAccess.Write)
        Dim BinWriter As New BinaryWriter(FStream)

        'Now write away
        'General options
        BinWriter.Write(CStr(GraphicOptions.OvervTotal))
        BinWriter.Write(CStr(GraphicOptions.DistrExpAll))
        BinWriter.Write(CStr(GraphicOptions.LinkGraphToTable))
        BinWriter.Write(CStr(GraphicOptions.PrintPortrait))
        'Overview
        BinWriter.Write(CStr(GraphicOptions.OvervShowValues))
        BinWriter.Write(CStr(GraphicOptions.OvervShadow))
        ' ToHtml yields "#rrggbb" for custom colors or a name for known colors. FromHtml accepts
        ' both on reading.
        BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.OvervBackgroundCol))
        BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.OvervColumnCol_1))
        BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.OvervColumnCol_2))
        BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.OvervColumnCol_3))
        BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.OvervColumnCol_4))
        'Distribution
        BinWriter.Write(CStr(GraphicOptions.ExpShowValues))
        BinWriter.Write(CStr(GraphicOptions.ExpShadow))
        BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.ExpBackgroundCol))
        BinWriter.Write(CStr(GraphicOptions.ExpChartType))
        For i = 0 To UBound(GraphicOptions.ExpDistrColors)
            BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.ExpDistrColors(i)))
        Next
        'Development
        BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.DevBackgroundCol))
        For i = 0 To UBound(GraphicOptions.ExpDistrColors)
            BinWriter.Write(ColorTranslator.ToHtml(GraphicOptions.DevDistrColors(i)))
        Next
        BinWriter.Write(CStr(GraphicOptions.DevGridLines))
        'Close the stream
        BinWriter.Close()

    End Sub

    ''' <summary>
    ''' The header line is used only to check that its field count equals the table's column count,
    ''' not its names. Data lines are stored by position until end of file or the first blank line.
    ''' Only "&lt;br&gt;" and "&lt;semicolon&gt;" markers are decoded. A missing file passes
    ''' silently and leaves the table as it was.
    ''' </summary>
    Public Sub Read_CSV_DEF(ByRef ImportTable As DataTable, Path As String, RemoveLineBreak As Boolean, Delim As String)

        'PURPOSE:
        'Read in a CSV.DEF file and write it into a table.
        'If Boolean 'RemoveLinebreak'=TRUE: Remove line breaks in the fields and replace it with a space
        'If Boolean 'RemoveLinebreak'=FALSE: Keep line breaks in the table (Preferred option for remark's column)

        Dim i As Integer = 0, Zeile As String = ""

        Try
            Dim FStream As New FileStream(Path, FileMode.Open, FileAccess.Read)
            Dim BinReader As New StreamReader(FStream)
            Try
                Dim FeldCount As Integer
                Dim TempDataRow As DataRow
                Dim TempField() As String

                Zeile = BinReader.ReadLine()
                TempField = Split(Zeile, Delim)

                ' Example: a seven-column table needs a header with six semicolons. Otherwise a
                ' localized message is shown and no rows are added.
                If UBound(TempField) = ImportTable.Columns.Count - 1 Then
                    'Loop line for line
                    Do
                        'Read second line
                        Zeile = BinReader.ReadLine()
                        If Zeile = "" Then Exit Do
                        TempField = Nothing
                        TempField = Split(Zeile, Delim)
                        If UBound(TempField) < 0 Then Continue Do
                        TempDataRow = ImportTable.NewRow
                        For FeldCount = 0 To UBound(TempField)
                            ' Empty fields skip the marker decoding and are assigned as empty
                            ' strings.
                            If TempField(FeldCount) <> "" Then
                                If RemoveLineBreak = False Then
                                    ' vbNewLine is CR+LF. Write_CSV encodes both CR+LF and a lone
                                    ' LF as "<br>", so a lone LF comes back as CR+LF.
                                    TempField(FeldCount) = Replace(TempField(FeldCount), "<br>", vbNewLine)
                                Else
                                    TempField(FeldCount) = Replace(TempField(FeldCount), "<br>", " ")
                                End If
                                TempField(FeldCount) = Replace(TempField(FeldCount), "<semicolon>", ";")
                            End If
                            ' The DataRow converts the string to the column's type. A value that
                            ' does not convert, or a line with more fields than columns, raises
                            ' into the inner Catch, which keeps the rows added so far, skips the
                            ' rest and shows the message.
                            TempDataRow(FeldCount) = TempField(FeldCount)
                        Next
                        ImportTable.Rows.Add(TempDataRow)
                    Loop
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            MsgBox("Datei enstpricht nicht dem definierten Tabellenformat! Einlesen nicht möglich.", 0 + 0, MsgTitle)
                        Case "English"
                            MsgBox("File does not correspond to the defined table-format! Read-in not possible.", 0 + 0, MsgTitle)
                        Case "Espanol"
                            MsgBox("El archivo no corresponde con el formato de la tabla definida!", 0 + 0, MsgTitle)
                        Case Else
                            MsgBox("File does not correspond to the defined table-format! Read-in not possible.", 0 + 0, MsgTitle)
                    End Select
                End If
                BinReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                BinReader.Close()
            End Try
        Catch ex As Exception
            ' Reports only when the file exists, so a first run without data files passes quietly
            ' with empty tables.
            If File.Exists(Path) Then MsgBox(ex.Message, 0 + 0, MsgTitle)
        End Try

    End Sub

    ''' <summary>
    ''' Maps file columns to table columns by header name: ListColumnsFile(j) names the file header
    ''' that feeds table column j, or is "&lt;Nothing&gt;" or "&lt;Leer&gt;" to request a default.
    ''' Lines whose field count differs from the header are skipped. Zero amounts are dropped and
    ''' counted, and negative amounts are made positive. Failing to open the file passes silently.
    ''' </summary>
    Public Sub Read_CSV_MatchedColums(ByRef ImportTable As DataTable, Path As String, RemoveLineBreak As Boolean, Delim As String, ListColumnsFile() As String)

        'PURPOSE:
        'Read in a CSV.DEF file and write it into a table.
        'If Boolean 'RemoveLinebreak'=TRUE: Remove line breaks in the fields and replace it with a space
        'If Boolean 'RemoveLinebreak'=FALSE: Keep line breaks in the table (Preferred option for remark's column)

        Dim Zeile As String = "", TempField() As String, TempFieldRead() As String, TempDataRow As DataRow
        Dim j As Integer = 0, k As Integer = 0
        Dim EntriesRemoved As Integer = 0, IsToRemove As Boolean = False, NewDate As Date = Nothing

        Try
            Dim FStream As New FileStream(Path, FileMode.Open, FileAccess.Read)
            Dim BinReader As New StreamReader(FStream)
            Try
                Zeile = BinReader.ReadLine()
                TempFieldRead = Split(Zeile, Delim)
                'Loop to end of file
                Do
                    'Read second line
                    Zeile = BinReader.ReadLine()
                    If Zeile = "" Then Exit Do
                    TempField = Nothing
                    TempField = Split(Zeile, Delim)
                    IsToRemove = False
                    ' Skips lines whose field count differs from the header, for example a line
                    ' with a stray delimiter inside a remark.
                    If UBound(TempField) <> UBound(TempFieldRead) Then Continue Do
                    TempDataRow = ImportTable.NewRow
                    For j = 0 To UBound(ListColumnsFile)

                        ' Defaults are chosen by the target column's name: Date gets today,
                        ' Balance 0, Currency the default currency's name, and any other column an
                        ' empty string.
                        If ListColumnsFile(j) = "<Nothing>" Or ListColumnsFile(j) = "<Leer>" Then
                            If ImportTable.Columns(j).ColumnName = "Date" Then
                                TempDataRow(j) = CDate(Today)
                            ElseIf ImportTable.Columns(j).ColumnName = "Balance" Then
                                TempDataRow(j) = CInt(0)
                            ElseIf ImportTable.Columns(j).ColumnName = "Currency" Then
                                TempDataRow(j) = CStr(MainOptions.DefCurr.Name)
                            Else
                                TempDataRow(j) = CStr("")
                            End If
                        Else
                            ' A linear search over the header names, where the first match wins.
                            ' If no header matches, table column j stays DBNull.
                            For k = 0 To UBound(TempFieldRead)
                                'If Item was found in List
                                If TempFieldRead(k) = ListColumnsFile(j) Then
                                    If ImportTable.Columns(j).ColumnName = "Amount" Then
                                        ' Example: "-12.5" is stored as 12.5, and "0" marks the
                                        ' whole line for dropping. A value CDbl cannot read raises
                                        ' into the inner Catch, keeping earlier rows and skipping
                                        ' the count message.
                                        If CDbl(TempField(k)) = 0 Then
                                            ' The row is still filled for its remaining columns
                                            ' but is discarded after the loop instead of being
                                            ' added.
                                            IsToRemove = True
                                            EntriesRemoved += 1
                                        Else
                                            'If ammount is negative make it positive
                                            If CDbl(TempField(k)) < 0 Then
                                                TempDataRow(j) = CDbl(CDbl(TempField(k)) * -1)
                                            Else
                                                TempDataRow(j) = TempField(k)
                                            End If
                                        End If
                                    ElseIf ImportTable.Columns(j).ColumnName = "Date" Then
                                        NewDate = GetDateFromStr(TempField(k))
                                        If IsNothing(NewDate) Then
                                            TempDataRow(j) = CDate(Today)
                                        Else
                                            TempDataRow(j) = CDate(NewDate)
                                        End If
                                    Else
                                        ' Text columns get only the "<semicolon>" marker decoded;
                                        ' "<br>" stays as literal text.
                                        TempDataRow(j) = CStr(Replace(TempField(k), "<semicolon>", ";"))
                                    End If
                                    Exit For
                                End If
                            Next
                        End If

                    Next
                    If IsToRemove = False Then
                        ImportTable.Rows.Add(TempDataRow)
                    Else
                        TempDataRow = Nothing
                    End If
                Loop
                ' The count picks singular or plural wording, for example 3 gives "There where 3
                ' entries…".
                If EntriesRemoved > 0 Then
                    If EntriesRemoved = 1 Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                MsgBox("Es wurde ein Eintrag für das Feld 'Betrag' gefunden bei dem der Wert 0.00 war. Dieser Eintrag wurde ignoriert und nicht in die Tabelle importiert.")
                            Case "English"
                                MsgBox("There was one entry for the field 'Amount' with a value of 0.00. This entry was ignored and not imported into the table.")
                            Case Else
                                MsgBox("There was one entry for the field 'Amount' with a value of 0.00. This entry was ignored and not imported into the table.")
                        End Select
                    Else
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                MsgBox("Es wurden " & EntriesRemoved & " Einträge für das Feld 'Betrag' gefunden bei denen der Wert 0.00 war. Diese Einträge wurden ignoriert und nicht in die Tabelle importiert.")
                            Case "English"
                                MsgBox("There where " & EntriesRemoved & " entries for the field 'Amount' with a value of 0.00. These entries where ignored and not imported into the table.")
                            Case Else
                                MsgBox("There where " & EntriesRemoved & " entries for the field 'Amount' with a value of 0.00. These entries where ignored and not imported into the table.")
                        End Select
                    End If
                End If
                BinReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                BinReader.Close()
            End Try
        Catch ex As Exception
            'Nothing to do here
        End Try

    End Sub

    ''' <summary>
    ''' Writes a header of column Captions joined by Delim, then one line per row. In each field
    ''' DBNull becomes "", CR+LF and LF become "&lt;br&gt;", and the delimiter character is escaped
    ''' depending on Delim and IsNumeric. A Nothing or zero-column table leaves an empty file.
    ''' IsError becomes True only when an exception occurs, after a message is shown.
    ''' </summary>
    Public Sub Write_CSV(ExportTable As DataTable, Path As String, Delim As String, ByRef IsError As Boolean)

        'PURPOSE:
        'Write out a CSV.DEF file and write the table content to the file.

        Dim FeldCount As Integer = 0, FeldCount2 As Integer = 0, Zeile As String = ""
        Dim TempField As String = ""
        Dim WriteBin As StreamWriter = Nothing

        ' Reset first, so the caller sees False unless the Catch below runs.
        IsError = False
        'Write table header
        Try
            ' FileMode.Create truncates an existing file, so an error midway leaves a partial file
            ' behind.
            Dim FStream As New FileStream(Path, FileMode.Create, FileAccess.Write)
            WriteBin = New StreamWriter(FStream, System.Text.Encoding.UTF8)
            If ExportTable IsNot Nothing Then
                If ExportTable.Columns.Count > 0 Then

                    'Write Head
                    If ExportTable.Columns.Count > 1 Then
                        For FeldCount2 = 0 To ExportTable.Columns.Count - 2
                            ' A DataColumn's Caption defaults to its ColumnName, so the header
                            ' normally repeats names such as "Sub category".
                            Zeile &= ExportTable.Columns(FeldCount2).Caption & Delim
                        Next
                    End If
                    Zeile &= ExportTable.Columns(ExportTable.Columns.Count - 1).Caption

                    WriteBin.WriteLine(Zeile)
                    If ExportTable.Rows.Count > 0 Then
                        For FeldCount = 0 To ExportTable.Rows.Count - 1
                            Zeile = ""
                            'Write all but the last field followed by delimiter
                            If ExportTable.Columns.Count > 1 Then
                                For FeldCount2 = 0 To ExportTable.Columns.Count - 2
                                    If IsDBNull(ExportTable.Rows(FeldCount)(FeldCount2)) = False Then
                                        TempField = Replace(CStr(ExportTable.Rows(FeldCount)(FeldCount2)), vbNewLine, "<br>")
                                    Else
                                        TempField = ""
                                    End If
                                    TempField = Replace(TempField, vbLf, "<br>")
                                    'Replace separate character
                                    If (IsNumeric(TempField) = True) And (Delim = ",") Then
                                        TempField = Replace(TempField, ",", ".")
                                    ElseIf (IsNumeric(TempField) = False) And (Delim = ",") Then
                                        TempField = Replace(TempField, ",", "<comma>")
                                    ElseIf (IsNumeric(TempField) = False) And (Delim = vbTab) Then
                                        TempField = Replace(TempField, vbTab, "<tab>")
                                    ElseIf (IsNumeric(TempField) = False) And (Delim = ";") Then
                                        TempField = Replace(TempField, ";", "<semicolon>")
                                    End If
                                    'Add field and delimiter
                                    Zeile &= TempField & Delim
                                Next
                            End If
                            'Write the last field of the data record
                            If IsDBNull(ExportTable.Rows(FeldCount)(ExportTable.Columns.Count - 1)) = False Then
                                TempField = Replace(CStr(ExportTable.Rows(FeldCount)(ExportTable.Columns.Count - 1)), vbNewLine, "<br>")
                            Else
                                TempField = ""
                            End If
                            TempField = Replace(TempField, vbLf, "<br>")
                            'Replace separate character
                            If (IsNumeric(TempField) = True) And (Delim = ",") Then
                                TempField = Replace(TempField, ",", ".")
                            ElseIf (IsNumeric(TempField) = False) And (Delim = ",") Then
                                TempField = Replace(TempField, ",", "<comma>")
                            ElseIf (IsNumeric(TempField) = False) And (Delim = vbTab) Then
                                TempField = Replace(TempField, vbTab, "<tab>")
                            ElseIf (IsNumeric(TempField) = False) And (Delim = ";") Then
                                TempField = Replace(TempField, ";", "<semicolon>")
                            End If
                            Zeile &= TempField
                            WriteBin.WriteLine(Zeile)
                        Next
                    End If
                End If
            End If
            WriteBin.Close()
        Catch ex As Exception
            Try
                If WriteBin IsNot Nothing Then WriteBin.Close()
            Catch
            End Try
            MessageBox.Show(ex.Message, MsgTitle)
            IsError = True
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Writes a bordered HTML table: a header row of bold Captions, then one row per DataRow.
    ''' ExportTable is only read. A Nothing table still produces an empty file. Errors show a
    ''' message and set IsError to True.
    ''' </summary>
    Public Sub Write_HTML(ByRef ExportTable As DataTable, Path As String, ByRef IsError As Boolean)

        Dim FeldCount As Integer = 0, Zeile As String = ""
        Dim WriteBin As StreamWriter = Nothing

        IsError = False

        'Write table header
        Try
            'Make stream
            Dim FStream As New FileStream(Path, FileMode.Create, FileAccess.Write)
            WriteBin = New StreamWriter(FStream, System.Text.Encoding.UTF8)
            If ExportTable IsNot Nothing Then

                'Write HTML page header
                WriteBin.WriteLine("<html><body><center>")
                WriteBin.WriteLine("<table border='1px' cellpadding='0px' cellspacing='0px'>")

                'Write table head
                If ExportTable.Columns.Count > 0 Then
                    Zeile = "<tr>"
                    For FeldCount = 0 To ExportTable.Columns.Count - 1
                        Zeile &= "<td><b>" & ExportTable.Columns(FeldCount).Caption & "</b></td>"
                    Next
                    Zeile &= "</tr>"
                    WriteBin.WriteLine(Zeile)
                End If

                'Write Content
                For FeldCount = 0 To ExportTable.Rows.Count - 1
                    Zeile = "<tr>"
                    'Write every field of the row
                    For FeldCount2 As Integer = 0 To ExportTable.Columns.Count - 1
                        If IsDBNull(ExportTable.Rows(FeldCount)(FeldCount2)) = False Then
                            ' Any value whose text contains "http" anywhere becomes a link, using
                            ' the same text as both href and label.
                            If CStr(ExportTable.Rows(FeldCount)(FeldCount2)).ToLower.Contains("http") = True Then
                                Zeile &= "<td><a href='" & ExportTable.Rows(FeldCount)(FeldCount2) & "'>" & ExportTable.Rows(FeldCount)(FeldCount2) & "</a></td>"
                            ElseIf IsNumeric(ExportTable.Rows(FeldCount)(FeldCount2)) = True Then
                                ' Numeric values are right-aligned and formatted through Single
                                ' with two decimals. For example 1234.567 gives "1234.57" and an
                                ' ID of 3 gives "3.00". Large amounts lose digits beyond Single's
                                ' roughly seven-digit precision.
                                Zeile &= "<td style='text-align: right'>" & Format(CSng(ExportTable.Rows(FeldCount)(FeldCount2)), "0.00") & "</td>"
                            Else
                                Zeile &= "<td>" & ExportTable.Rows(FeldCount)(FeldCount2) & "</td>"
                            End If
                        Else
                            'If field equals "DBNull" write a blank space
                            Zeile &= "<td><br/></td>"
                        End If
                    Next
                    Zeile &= "</tr>"
                    WriteBin.WriteLine(Zeile)
                Next

                WriteBin.WriteLine("</table>")
                WriteBin.WriteLine("</center></body></html>")
            End If
            WriteBin.Close()
        Catch ex As Exception
            Try
                If WriteBin IsNot Nothing Then WriteBin.Close()
            Catch
            End Try
            MessageBox.Show(ex.Message, MsgTitle)
            IsError = True
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Each main-window set sums to 0.97: with remarks 0.2+0.15+0.15+0.18+0.16+0.13, without them
    ''' 0.25+0.25+0+0.18+0.16+0.13. The carry-over sets and the reward set also sum to 0.97. A
    ''' Remarks share of 0 gives that column no width.
    ''' </summary>
    Public Sub Define_DefColumnWidth(RemarksShown As Boolean)

        If RemarksShown Then
            DefWidthColCateg = 0.2                  'Column Category
            DefWidthColSubCateg = 0.15              'Column Sub-Category
            DefWidthColRemarks = 0.15               'Column Remarks
            DefWidthColDate = 0.18                  'Column Date
            DefWidthColAmount = 0.16                'Column Amount
            DefWidthColCurr = 0.13                  'Column Currency
            DefWidthColCategCO = 0.15               'Column Category when displaying CarryOver values
            DefWidthColSubCategCO = 0.15            'Column Sub-Category when displaying CarryOver values
            DefWidthColRemarksCO = 0.1              'Column Remarks when displaying CarryOver values
            DefWidthColDateCO = 0.18                'Column Date when displaying CarryOver values
            DefWidthColAmountCO = 0.16              'Column Amount when displaying CarryOver values
            DefWidthColCurrCO = 0.13                'Column Currency when displaying CarryOver values
            DefWidthColIntervCO = 0.1               'Column Interval when displaying CarryOver values
        Else
            DefWidthColCateg = 0.25                 'Column Category
            DefWidthColSubCateg = 0.25              'Column Sub-Category
            DefWidthColRemarks = 0                  'Column Remarks
            DefWidthColDate = 0.18                  'Column Date
            DefWidthColAmount = 0.16                'Column Amount
            DefWidthColCurr = 0.13                  'Column Currency
            DefWidthColCategCO = 0.2                'Column Category when displaying CarryOver values
            DefWidthColSubCategCO = 0.2             'Column Sub-Category when displaying CarryOver values
            DefWidthColRemarksCO = 0                'Column Remarks when displaying CarryOver values
            DefWidthColDateCO = 0.18                'Column Date when displaying CarryOver values
            DefWidthColAmountCO = 0.16              'Column Amount when displaying CarryOver values
            DefWidthColCurrCO = 0.13                'Column Currency when displaying CarryOver values
            DefWidthColIntervCO = 0.1               'Column Interval when displaying CarryOver values
        End If
        DefWidthColRewName = 0.33                   'Column Loyalty-/Reward-Points Name
        DefWidthColRewBalance = 0.2                 'Column Loyalty-/Reward-Points Balance
        DefWidthColRewLink = 0.44                   'Column Loyalty-/Reward-Points Link

    End Sub

#End Region

#Region "Category related Read, Write and Initialization Definitions"

    ''' <summary>
    ''' Replaces all three category arrays with language-specific defaults: one income, two
    ''' fixed-expense and three variable-expense categories. Any language other than Deutsch gets
    ''' the English names. Each category holds only the "break" entry with DefVal 0, that is, no
    ''' sub-categories.
    ''' </summary>
    Public Sub Categ_Initialize()

        'This procedure generates the basic categories along with its sub-categories and default values.
        'The basic categories are generated depending on the language.

        Select Case MainOptions.Language
            Case "Deutsch"
                ReDim CategInc(0)
                ' The nested arrays need their own ReDim, because ReDim of the outer array leaves
                ' each element's SubCateg and DefVal as Nothing.
                ReDim CategInc(0).SubCateg(0)
                ReDim CategInc(0).DefVal(0)
                'INCOME
                CategInc(0).Name = "Gehalt"
                CategInc(0).SubCateg(0) = "break"
                CategInc(0).DefVal(0) = 0
                'FIXED EXPENSES
                ReDim CategExpFix(1)
                ReDim CategExpFix(0).SubCateg(0)
                ReDim CategExpFix(0).DefVal(0)
                ReDim CategExpFix(1).SubCateg(0)
                ReDim CategExpFix(1).DefVal(0)
                CategExpFix(0).Name = "Miete"
                CategExpFix(0).SubCateg(0) = "break"
                CategExpFix(0).DefVal(0) = 0
                CategExpFix(1).Name = "Versicherung"
                CategExpFix(1).SubCateg(0) = "break"
                CategExpFix(1).DefVal(0) = 0
                'VARIABLE EXPENSES
                ReDim CategExpVar(2)
                ReDim CategExpVar(0).SubCateg(0)
                ReDim CategExpVar(0).DefVal(0)
                ReDim CategExpVar(1).SubCateg(0)
                ReDim CategExpVar(1).DefVal(0)
                ReDim CategExpVar(2).SubCateg(0)
                ReDim CategExpVar(2).DefVal(0)
                CategExpVar(0).Name = "Lebensmittel"
                CategExpVar(0).SubCateg(0) = "break"
                CategExpVar(0).DefVal(0) = 0
                CategExpVar(1).Name = "Haushaltsartikel"
                CategExpVar(1).SubCateg(0) = "break"
                CategExpVar(1).DefVal(0) = 0
                CategExpVar(2).Name = "Sonstiges"
                CategExpVar(2).SubCateg(0) = "break"
                CategExpVar(2).DefVal(0) = 0
            Case "English"
                ReDim CategInc(0)
                ReDim CategInc(0).SubCateg(0)
                ReDim CategInc(0).DefVal(0)
                'INCOME
                CategInc(0).Name = "Salary"
                CategInc(0).SubCateg(0) = "break"
                CategInc(0).DefVal(0) = 0
                'FIXED EXPENSES
                ReDim CategExpFix(1)
                ReDim CategExpFix(0).SubCateg(0)
                ReDim CategExpFix(0).DefVal(0)
                ReDim CategExpFix(1).SubCateg(0)
                ReDim CategExpFix(1).DefVal(0)
                CategExpFix(0).Name = "Rent"
                CategExpFix(0).SubCateg(0) = "break"
                CategExpFix(0).DefVal(0) = 0
                CategExpFix(1).Name = "Insurance"
                CategExpFix(1).SubCateg(0) = "break"
                CategExpFix(1).DefVal(0) = 0
                'VARIABLE EXPENSES
                ReDim CategExpVar(2)
                ReDim CategExpVar(0).SubCateg(0)
                ReDim CategExpVar(0).DefVal(0)
                ReDim CategExpVar(1).SubCateg(0)
                ReDim CategExpVar(1).DefVal(0)
                ReDim CategExpVar(2).SubCateg(0)
                ReDim CategExpVar(2).DefVal(0)
                CategExpVar(0).Name = "Groceries"
                CategExpVar(0).SubCateg(0) = "break"
                CategExpVar(0).DefVal(0) = 0
                CategExpVar(1).Name = "Household Items"
                CategExpVar(1).SubCateg(0) = "break"
                CategExpVar(1).DefVal(0) = 0
                CategExpVar(2).Name = "Misc"
                CategExpVar(2).SubCateg(0) = "break"
                CategExpVar(2).DefVal(0) = 0
            Case Else
                ReDim CategInc(0)
                ReDim CategInc(0).SubCateg(0)
                ReDim CategInc(0).DefVal(0)
                'INCOME
                CategInc(0).Name = "Salary"
                CategInc(0).SubCateg(0) = "break"
                CategInc(0).DefVal(0) = 0
                'FIXED EXPENSES
                ReDim CategExpFix(1)
                ReDim CategExpFix(0).SubCateg(0)
                ReDim CategExpFix(0).DefVal(0)
                ReDim CategExpFix(1).SubCateg(0)
                ReDim CategExpFix(1).DefVal(0)
                CategExpFix(0).Name = "Rent"
                CategExpFix(0).SubCateg(0) = "break"
                CategExpFix(0).DefVal(0) = 0
                CategExpFix(1).Name = "Insurance"
                CategExpFix(1).SubCateg(0) = "break"
                CategExpFix(1).DefVal(0) = 0
                'VARIABLE EXPENSES
                ReDim CategExpVar(2)
                ReDim CategExpVar(0).SubCateg(0)
                ReDim CategExpVar(0).DefVal(0)
                ReDim CategExpVar(1).SubCateg(0)
                ReDim CategExpVar(1).DefVal(0)
                ReDim CategExpVar(2).SubCateg(0)
                ReDim CategExpVar(2).DefVal(0)
                CategExpVar(0).Name = "Groceries"
                CategExpVar(0).SubCateg(0) = "break"
                CategExpVar(0).DefVal(0) = 0
                CategExpVar(1).Name = "Household Items"
                CategExpVar(1).SubCateg(0) = "break"
                CategExpVar(1).DefVal(0) = 0
                CategExpVar(2).Name = "Misc"
                CategExpVar(2).SubCateg(0) = "break"
                CategExpVar(2).DefVal(0) = 0
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Uses the VB Dir function with the pattern DirectoryName\*.FileExtension and returns full
    ''' paths. ListFiles is Nothing when no file matches or any error occurs.
    ''' </summary>
    Public Sub Find_FilesInDirectory(ByRef ListFiles() As String, DirectoryName As String, FileExtension As String)

        Dim TempString As String = ""

        ListFiles = Nothing

        Try
            TempString = Dir(DirectoryName & "\*." & FileExtension)
            If TempString <> "" Then
                ReDim ListFiles(0)
                ListFiles(0) = DirectoryName & "\" & TempString
            End If
            Do
                TempString = Dir()
                ' Dir() returns "" once the matches are exhausted, and VB compares "" equal to
                ' Nothing, which ends the loop.
                If TempString = Nothing Then Exit Do
                ' When the first call found nothing, ListFiles is still Nothing and UBound raises.
                ' The Catch then leaves the result as Nothing.
                ReDim Preserve ListFiles(UBound(ListFiles) + 1)
                ListFiles(UBound(ListFiles)) = DirectoryName & "\" & TempString
            Loop
        Catch ex As Exception
            'Nothing to do here
        End Try

    End Sub

    ''' <summary>
    ''' Appends rows from the six-column layout (ID, Category, Sub category, Date, Amount, Currency)
    ''' to a seven-column table, inserting an empty Remarks at index 3 and keeping the IDs
    ''' unchanged. Does nothing if either table is Nothing.
    ''' </summary>
    Public Sub TransferTable_70_Int_90(Table70 As DataTable, ByRef Table90 As DataTable)

        Dim Zaehler As Integer = 0, TempDataRow As DataRow = Nothing

        If IsNothing(Table70) = False And IsNothing(Table90) = False Then
            If Table70.Rows.Count > 0 Then
                For Zaehler = 0 To Table70.Rows.Count - 1
                    TempDataRow = Table90.NewRow
                    TempDataRow(0) = Table70.Rows(Zaehler)(0)
                    TempDataRow(1) = Table70.Rows(Zaehler)(1)
                    TempDataRow(2) = Table70.Rows(Zaehler)(2)
                    TempDataRow(3) = CStr("")
                    TempDataRow(4) = Table70.Rows(Zaehler)(3)
                    TempDataRow(5) = Table70.Rows(Zaehler)(4)
                    TempDataRow(6) = Table70.Rows(Zaehler)(5)
                    Table90.Rows.Add(TempDataRow)
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' The source has no ID column: 0 Category, 1 Sub category, 2 Date, 3 Amount, 4 Currency. New
    ''' IDs continue from the last row's ID, for example 41 gives 42, 43, 44, and an empty target
    ''' starts at 0. This uses the last row, not the highest ID, so the target should be in ID
    ''' order.
    ''' </summary>
    Public Sub TransferTable_60_Int_90_Add(Table60 As DataTable, ByRef Table90 As DataTable)

        Dim Zaehler As Integer = 0, TempDataRow As DataRow = Nothing, LastID As Long = -1

        If IsNothing(Table60) = False And IsNothing(Table90) = False Then
            'Get last ID from target table
            If Table90.Rows.Count > 0 Then LastID = CLng(Table90.Rows(Table90.Rows.Count - 1)(0))
            'Add Table60
            If Table60.Rows.Count > 0 Then
                For Zaehler = 0 To Table60.Rows.Count - 1
                    TempDataRow = Table90.NewRow
                    TempDataRow(0) = CLng(LastID + 1)
                    LastID = CType(TempDataRow(0), Long)
                    TempDataRow(1) = Table60.Rows(Zaehler)(0)
                    TempDataRow(2) = Table60.Rows(Zaehler)(1)
                    TempDataRow(3) = CStr("")
                    TempDataRow(4) = Table60.Rows(Zaehler)(2)
                    TempDataRow(5) = Table60.Rows(Zaehler)(3)
                    TempDataRow(6) = Table60.Rows(Zaehler)(4)
                    Table90.Rows.Add(TempDataRow)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same numbering as TransferTable_60_Int_90_Add. The source's own IDs in column 0 are
    ''' discarded and replaced by numbers following the target's last row.
    ''' </summary>
    Public Sub TransferTable_70_Int_90_Add(Table70 As DataTable, ByRef Table90 As DataTable)

        Dim Zaehler As Integer = 0, TempDataRow As DataRow = Nothing, LastID As Long = -1

        If IsNothing(Table70) = False And IsNothing(Table90) = False Then
            'Get last ID from target table
            If Table90.Rows.Count > 0 Then LastID = CLng(Table90.Rows(Table90.Rows.Count - 1)(0))
            'Add Table70
            If Table70.Rows.Count > 0 Then
                For Zaehler = 0 To Table70.Rows.Count - 1
                    TempDataRow = Table90.NewRow
                    TempDataRow(0) = CLng(LastID + 1)
                    LastID = CType(TempDataRow(0), Long)
                    TempDataRow(1) = Table70.Rows(Zaehler)(1)
                    TempDataRow(2) = Table70.Rows(Zaehler)(2)
                    TempDataRow(3) = CStr("")
                    TempDataRow(4) = Table70.Rows(Zaehler)(3)
                    TempDataRow(5) = Table70.Rows(Zaehler)(4)
                    TempDataRow(6) = Table70.Rows(Zaehler)(5)
                    Table90.Rows.Add(TempDataRow)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' The source columns 0 to 5 are Category, Sub category, Remarks, Date, Amount and Currency,
    ''' the first six columns of the carry-over layout; any further column, such as Interval, is
    ''' ignored. New IDs follow the target's last row.
    ''' </summary>
    Public Sub TransferTable_90_Int_90_Add(Table90Add As DataTable, ByRef Table90 As DataTable)

        Dim Zaehler As Integer = 0, TempDataRow As DataRow = Nothing, LastID As Long = -1

        If IsNothing(Table90Add) = False And IsNothing(Table90) = False Then
            'Get last ID from target table
            If Table90.Rows.Count > 0 Then LastID = CLng(Table90.Rows(Table90.Rows.Count - 1)(0))
            'Add Table90Add
            If Table90Add.Rows.Count > 0 Then
                For Zaehler = 0 To Table90Add.Rows.Count - 1
                    TempDataRow = Table90.NewRow
                    TempDataRow(0) = CLng(LastID + 1)
                    LastID = CType(TempDataRow(0), Long)
                    TempDataRow(1) = Table90Add.Rows(Zaehler)(0)
                    TempDataRow(2) = Table90Add.Rows(Zaehler)(1)
                    TempDataRow(3) = Table90Add.Rows(Zaehler)(2)
                    TempDataRow(4) = Table90Add.Rows(Zaehler)(3)
                    TempDataRow(5) = Table90Add.Rows(Zaehler)(4)
                    TempDataRow(6) = Table90Add.Rows(Zaehler)(5)
                    Table90.Rows.Add(TempDataRow)
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' Copies rows by position only when both tables exist, have the same column count and have at
    ''' least one column. Otherwise nothing happens and no message is shown. Values, including IDs,
    ''' are copied unchanged.
    ''' </summary>
    Public Sub TransferTable_Int_Table_Add(TableImport As DataTable, ByRef Table As DataTable)

        Dim Zaehler As Integer = 0, Zaehler2 As Integer = 0, TempDataRow As DataRow

        If IsNothing(Table) = False And IsNothing(TableImport) = False Then
            If TableImport.Columns.Count = Table.Columns.Count Then
                If Table.Columns.Count > 0 Then
                    If TableImport.Rows.Count > 0 Then
                        'Loop through rows
                        For Zaehler = 0 To TableImport.Rows.Count - 1
                            'Loop through values in destination field
                            TempDataRow = Table.NewRow
                            For Zaehler2 = 0 To Table.Columns.Count - 1
                                TempDataRow(Zaehler2) = TableImport.Rows(Zaehler)(Zaehler2)
                            Next
                            Table.Rows.Add(TempDataRow)
                        Next
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Path is a file with a four-character extension, for example "...\Backup\set1.bak". The file
    ''' is deleted first, then the folder "...\Backup\set1" with all its contents. If the file
    ''' deletion fails, the folder is not touched. An empty Path does nothing and leaves DeleteError
    ''' unchanged.
    ''' </summary>
    Public Sub Delete_Backup(Path As String, ByRef DeleteError As Boolean)

        Dim BackupPath As String = ""

        If Path <> "" Then
            Try
                BackupPath = Path.Substring(0, Path.Length - 4)
                'Delete the file
                My.Computer.FileSystem.DeleteFile(Path)
                'Delete the directory
                My.Computer.FileSystem.DeleteDirectory(BackupPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
                DeleteError = False
            Catch ex As Exception
                DeleteError = True
                MsgBox(ex.Message)
                Exit Sub
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Fills the passed array by cycling through a ten-color palette. For a twelve-entry array,
    ''' indices 10 and 11 get palette colors 0 and 1. A Nothing or empty array is left unchanged.
    ''' </summary>
    Public Sub Initialize_Colors(ByRef GraphColor() As Color)

        Dim Zaehler As Integer = 0, Zaehler2 As Integer = 0
        Dim DefDistrColor(9) As Color

        'Initialize standard colors
        DefDistrColor(0) = ColorTranslator.FromHtml("#d73c1e")
        DefDistrColor(1) = ColorTranslator.FromHtml("#1e95d5")
        DefDistrColor(2) = ColorTranslator.FromHtml("#97e330")
        DefDistrColor(3) = ColorTranslator.FromHtml("#e3e030")
        DefDistrColor(4) = Color.Black
        DefDistrColor(5) = Color.Orange
        DefDistrColor(6) = Color.Violet
        DefDistrColor(7) = Color.Chocolate
        DefDistrColor(8) = Color.Cyan
        DefDistrColor(9) = Color.Gray

        If IsNothing(GraphColor) = False Then
            If GraphColor.Count > 0 Then
                Zaehler2 = 0
                For Zaehler = 0 To UBound(GraphColor)
                    ' Wraps the palette index back to 0 after entry 9, so arrays of any length can
                    ' be filled.
                    If Zaehler2 > UBound(DefDistrColor) Then Zaehler2 = 0
                    GraphColor(Zaehler) = DefDistrColor(Zaehler2)
                    Zaehler2 += 1
                Next
            End If
        End If

    End Sub

End Module
