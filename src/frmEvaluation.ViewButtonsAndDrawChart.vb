' Runs the evaluation window's three pages (Overview, Expenses and Development) and the time-frame
' selector that sets the range they evaluate. The page buttons show or hide the overview labels or
' the distribution group and grid, give the buttons captions in the chosen language, and redraw
' only when EvalName actually changes. The time-frame combo box sets StartDate and EndDate, either
' by selection or by Enter on typed text. When the graph is linked to the table, it copies that
' range to the main form, then reloads the evaluation data, legend and chart. Draw_Chart reads
' EvalName and the checked radio buttons to pick a drawing routine, and paints directly onto
' picEval through a temporary Graphics.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing.Text

Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Names the page on show. The handlers and Draw_Chart compare it only with the literals
    ''' "Overview", "Expenses" and "Development", so any other value makes Draw_Chart draw nothing.
    ''' </summary>
    Public Property EvalName As String
    Public Property StartDate As Date
    Public Property EndDate As Date
    ''' <summary>
    ''' When True, choosing the custom entry (index 5) in cmbShow skips the start/end date dialog
    ''' and leaves StartDate and EndDate unchanged.
    ''' </summary>
    Public Property RemoteAccess As Boolean
	
	''' <summary>
	''' Unlike the other two page buttons, this one has no full-version gate. It shows the overview
	''' labels and group and hides the distribution group and grid.
	''' </summary>
	Private Sub btnOverview_Click(sender As System.Object, e As System.EventArgs) Handles btnOverview.Click
		
		'Auswertungschart definieren:
		lblOvervInc.Visible = True
		lblOvervIncValue.Visible = True
		lblOvervIncCurr.Visible = True
		lblOvervExpFix.Visible = True
		lblOvervExpFixValue.Visible = True
		lblOvervExpFixCurr.Visible = True
		lblOvervExpVar.Visible = True
		lblOvervExpVarValue.Visible = True
		lblOvervExpVarCurr.Visible = True
		lblOvervLine.Visible = True
		lblOvervProfit.Visible = True
		lblOvervProfitValue.Visible = True
		lblOvervProfitCurr.Visible = True
		grpOverv.Visible = True
		grpDistr.Visible = False
		dgvDistribution.Visible = False
		
		' Every language case uses the same caption pattern, and any unlisted language falls back
		' to the English caption.
		Select Case MainOptions.Language
			Case "Deutsch"
				Select_Button(btnOverview, (New Button() {btnExpenses, btnDevelopment}), "Auswertung...Übersicht", BtnSizeBig40, BtnSizeSmall40)
			Case "English"
				Select_Button(btnOverview, (New Button() {btnExpenses, btnDevelopment}), "Evaluation...Overview", BtnSizeBig40, BtnSizeSmall40)
			Case "Espanol"
				Select_Button(btnOverview, (New Button() {btnExpenses, btnDevelopment}), "Evaluación...Vista general", BtnSizeBig40, BtnSizeSmall40)
			Case Else
				Select_Button(btnOverview, (New Button() {btnExpenses, btnDevelopment}), "Evaluation...Overview", BtnSizeBig40, BtnSizeSmall40)
		End Select
		
		'Reset eval-info:
		lblShowValue.Text = ""
		lblShowValue.Visible = False
		
		'Wichtig: Oberfläche aktualisieren
		If EvalName <> "Overview" Then
			' Because of the guard, clicking the page that is already shown only clears the info
			' label and refreshes the status bar. The overview is drawn without Update_EvalData,
			' from whatever sums are already held.
			EvalName = "Overview"
			Draw_Chart()
		End If
		
		'Load Statusbar
		Update_StatusBar()
		
	End Sub
	
	Private Sub btnExpenses_Click(sender As System.Object, e As System.EventArgs) Handles btnExpenses.Click
		
		' The ad form is only shown outside WinStore and without the full version. In that case
		' the handler refreshes the full-version state here and in the main form and returns
		' without switching pages, so the user must click again after upgrading.
		Dim FullVersionForm As New frmFullVersionAd
		If Not WinStore Then
			If MainOptions.FullVersion = False Then
				FullVersionForm.FunctionName = "Expenses"
				FullVersionForm.ShowDialog()
				SetFullVersion_Eval()
				FormMain.SetFullVersion_Main()
				Return
			End If
		End If
		
		lblOvervInc.Visible = False
		lblOvervIncValue.Visible = False
		lblOvervIncCurr.Visible = False
		lblOvervExpFix.Visible = False
		lblOvervExpFixValue.Visible = False
		lblOvervExpFixCurr.Visible = False
		lblOvervExpVar.Visible = False
		lblOvervExpVarValue.Visible = False
		lblOvervExpVarCurr.Visible = False
		lblOvervLine.Visible = False
		lblOvervProfit.Visible = False
		lblOvervProfitValue.Visible = False
		lblOvervProfitCurr.Visible = False
		grpOverv.Visible = False
		grpDistr.Visible = True
		dgvDistribution.Visible = True
		' The distribution selection button is hidden here and shown only on the Development page.
		btnDistrSelect.Visible = False
		
		Select Case MainOptions.Language
			Case "Deutsch"
				Select_Button(btnExpenses, (New Button() {btnOverview, btnDevelopment}), "Auswertung...Verteilung", BtnSizeBig40, BtnSizeSmall40)
			Case "English"
				Select_Button(btnExpenses, (New Button() {btnOverview, btnDevelopment}), "Evaluation...Distribution", BtnSizeBig40, BtnSizeSmall40)
			Case "Espanol"
				Select_Button(btnExpenses, (New Button() {btnOverview, btnDevelopment}), "Evaluación...Distribución", BtnSizeBig40, BtnSizeSmall40)
			Case Else
				Select_Button(btnExpenses, (New Button() {btnOverview, btnDevelopment}), "Evaluation...Distribution", BtnSizeBig40, BtnSizeSmall40)
		End Select
		
		'Reset eval-info:
		lblShowValue.Text = ""
		lblShowValue.Visible = False
		
		'Wichtig: Oberfläche aktualisieren
		If EvalName <> "Expenses" Then
			' Switching to this page rebuilds the legend before drawing but does not call
			' Update_EvalData.
			EvalName = "Expenses"
			ShowLegendEvaluation()
			Draw_Chart()
		End If
		
		' The select-all and deselect-all menu items are hidden here and shown only on the
		' Development page.
		cmnSelectAll.Visible = False
		cmnDeselectAll.Visible = False
		
		'Load Statusbar
		Update_StatusBar()
		
	End Sub
	
	Private Sub btnDevelopment_Click(sender As System.Object, e As System.EventArgs) Handles btnDevelopment.Click
		
		Dim FullVersionForm As New frmFullVersionAd
		If Not WinStore Then
			If MainOptions.FullVersion = False Then
				FullVersionForm.FunctionName = "Development"
				FullVersionForm.ShowDialog()
				SetFullVersion_Eval()
				FormMain.SetFullVersion_Main()
				Return
			End If
		End If
		
		lblOvervInc.Visible = False
		lblOvervIncValue.Visible = False
		lblOvervIncCurr.Visible = False
		lblOvervExpFix.Visible = False
		lblOvervExpFixValue.Visible = False
		lblOvervExpFixCurr.Visible = False
		lblOvervExpVar.Visible = False
		lblOvervExpVarValue.Visible = False
		lblOvervExpVarCurr.Visible = False
		lblOvervLine.Visible = False
		lblOvervProfit.Visible = False
		lblOvervProfitValue.Visible = False
		lblOvervProfitCurr.Visible = False
		grpOverv.Visible = False
		grpDistr.Visible = True
		dgvDistribution.Visible = True
		btnDistrSelect.Visible = True
		
		Select Case MainOptions.Language
			Case "Deutsch"
				Select_Button(btnDevelopment, (New Button() {btnOverview, btnExpenses}), "Auswertung...Entwicklung", BtnSizeBig40, BtnSizeSmall40)
			Case "English"
				Select_Button(btnDevelopment, (New Button() {btnOverview, btnExpenses}), "Evaluation...Development", BtnSizeBig40, BtnSizeSmall40)
			Case "Espanol"
				Select_Button(btnDevelopment, (New Button() {btnOverview, btnExpenses}), "Evaluación...Desarrollo", BtnSizeBig40, BtnSizeSmall40)
			Case Else
				Select_Button(btnDevelopment, (New Button() {btnOverview, btnExpenses}), "Evaluation...Development", BtnSizeBig40, BtnSizeSmall40)
		End Select
		
		'Reset eval-info:
		lblShowValue.Text = ""
		lblShowValue.Visible = False
		
		'Wichtig: Oberfläche aktualisieren
		If EvalName <> "Development" Then
			EvalName = "Development"
			' Order matters as written: the data is refreshed first, then the legend is rebuilt
			' and the show items are saved from it, and drawing comes last.
			Update_EvalData()
			'spaltenkopf verändern und legende anpassen
			ShowLegendEvaluation()
			'dev min, max und ShowIncomeAr usw. sichern
			Save_DevelopmentShowItems()
			'Development-Seite neu zeichnen:
			Draw_Chart()
		End If
		
		cmnSelectAll.Visible = True
		cmnDeselectAll.Visible = True
		
		'Load Statusbar
		Update_StatusBar()
		
	End Sub
	
	''' <summary>
	''' Maps the selected index to a range: 0 gives 1 "d", 1 gives 1 "w", 2 gives 1 "m", 3 gives 1
	''' "y", 4 gives 1 "a", and 5 opens a custom date dialog. For example, index 3 calls
	''' Determine_StartEndDate(StartDate, EndDate, 1, "y") and, when linked, sets SelTimeFrame to 3.
	''' Only week (1) and year (3) set a SelTimeFrame other than 2.
	''' </summary>
	Private Sub cmbShow_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbShow.SelectedIndexChanged
		
		Dim StartEndDateForm As New frmStartEndDate
		Dim IntervRow As DataRow
		
		If GraphicOptions.LinkGraphToTable Then
			'IntervHist-Tabelle einlesen/neue erzeugen:
			IntervRow = Nothing
			IntervRow = TableIntervHist.NewRow
		End If
		
		'Ergebnis mit alten Zeiten aufaddieren:
		If cmbShow.SelectedIndex > -1 Then
			'the array starts a 0
			If cmbShow.SelectedIndex = 0 Then
				Determine_StartEndDate(StartDate, EndDate, 1, "d")
				If GraphicOptions.LinkGraphToTable = True Then MainOptions.SelTimeFrame = 2
			ElseIf cmbShow.SelectedIndex = 1 Then
				Determine_StartEndDate(StartDate, EndDate, 1, "w")
				If GraphicOptions.LinkGraphToTable = True Then MainOptions.SelTimeFrame = 1
			ElseIf cmbShow.SelectedIndex = 2 Then
				Determine_StartEndDate(StartDate, EndDate, 1, "m")
				If GraphicOptions.LinkGraphToTable = True Then MainOptions.SelTimeFrame = 2
			ElseIf cmbShow.SelectedIndex = 3 Then
				Determine_StartEndDate(StartDate, EndDate, 1, "y")
				If GraphicOptions.LinkGraphToTable = True Then MainOptions.SelTimeFrame = 3
			ElseIf cmbShow.SelectedIndex = 4 Then
				Determine_StartEndDate(StartDate, EndDate, 1, "a")
				If GraphicOptions.LinkGraphToTable = True Then MainOptions.SelTimeFrame = 2
			ElseIf cmbShow.SelectedIndex = 5 Then
				If RemoteAccess = False Then
					' The dialog starts with the current range, and the dates are taken back from
					' its properties after it closes and before it is disposed.
					StartEndDateForm.ItemStartDate = StartDate
					StartEndDateForm.ItemEndDate = EndDate
					StartDate = StartEndDateForm.ItemStartDate
					EndDate = StartEndDateForm.ItemEndDate
					StartEndDateForm.StartPosition = FormStartPosition.CenterParent
					StartEndDateForm.ShowDialog()
					StartDate = StartEndDateForm.ItemStartDate
					EndDate = StartEndDateForm.ItemEndDate
					StartEndDateForm.Dispose()
					If GraphicOptions.LinkGraphToTable = True Then MainOptions.SelTimeFrame = 2
				End If
			End If
		Else
			'the array starts a 0
			Determine_StartEndDate(StartDate, EndDate, 1, "m")
			' With no selection (index -1), the range falls back to one month.
			If GraphicOptions.LinkGraphToTable = True Then MainOptions.SelTimeFrame = 2
		End If
		
		'Save info, also send info to frmmain
		If GraphicOptions.LinkGraphToTable = True Then
			FormMain.MainStartDate = StartDate
			FormMain.MainEndDate = EndDate
			' The main form's RemoteAccess is raised only while its index is set, then cleared at
			' once.
			FormMain.RemoteAccess = True
			FormMain.cmbShow.SelectedIndex = cmbShow.SelectedIndex
			FormMain.RemoteAccess = False
		End If
		
		'wichtig: Oberfläche aktualisieren
		lblShowValue.Text = ""
		lblShowValue.Visible = False
		' Unlike the page buttons, this path always reloads the data and redraws, whatever
		' EvalName is.
		Update_EvalData()
		ShowLegendEvaluation()
		Draw_Chart()
		
		'Load Statusbar
		Update_StatusBar()
		
	End Sub
	
	Private Sub cmbShow_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cmbShow.KeyPress
		
		Dim UserText As String = ""
		Dim SuggText As String = ""
		Dim SelIndex As Integer = -1
		Dim SelNumber As Integer = -1
		Dim SelType As String = ""
		
        ' Only Enter acts; other keys type into the box normally.
        If e.KeyChar = ChrW(Keys.Enter) Then
			
			'Call Suggestion-sub
			UserText = cmbShow.Text
			'sub determines NewText/NewIndex/NewNumber/NewType
			SuggText = Suggest_TimeFrame(UserText, SelIndex, SelNumber, SelType)
			' Suggest_TimeFrame gives back the suggested text and fills SelIndex, SelNumber and
			' SelType. An empty suggestion leaves the range unchanged, but the chart is still
			' redrawn below.
			If SuggText <> "" Then
				
				'Set Text or SelectedIndex
				'If Text then set index to -1
				cmbShow.Text = SuggText
				If SelIndex > -1 Then
					' Setting a different index raises SelectedIndexChanged, which recomputes the
					' range and redraws; this handler then redraws again.
					cmbShow.SelectedIndex = SelIndex
				Else
					
					'Case predefined time intervall e.g. 1Month
					If SelNumber > -1 And SelType <> "" Then
						'Determine new dates
						Determine_StartEndDate(StartDate, EndDate, SelNumber, SelType)
						If GraphicOptions.LinkGraphToTable = True Then
							FormMain.MainStartDate = StartDate
							FormMain.MainEndDate = EndDate
							FormMain.cmbShow.Text = cmbShow.Text
							FormMain.Show_Table(TableIncome, TableIncomeView, FormMain.dgvIncome)
							FormMain.Show_Table(TableExpFix, TableExpFixView, FormMain.dgvExpFix)
							FormMain.Show_Table(TableExpVar, TableExpVarView, FormMain.dgvExpVar)
						End If
					End If
					
				End If
				
			End If
			' Selecting the whole text lets the next typing replace it.
			cmbShow.SelectAll()
			
			'wichtig: Oberfläche aktualisieren
			lblShowValue.Text = ""
			lblShowValue.Visible = False
			Update_EvalData()
			ShowLegendEvaluation()
			Draw_Chart()
		End If
		
	End Sub
	
	''' <summary>
	''' Opens the options dialog modally with the current page name. Afterwards it copies the range
	''' to the main form if linked and redraws, without calling Update_EvalData.
	''' </summary>
	Private Sub btnOptions_Click(sender As System.Object, e As System.EventArgs) Handles btnOptions.Click
		
		Dim NewForm As New frmEvalOptions
		NewForm.EvalName = EvalName
		NewForm.StartPosition = FormStartPosition.CenterParent
		NewForm.ShowDialog()
		NewForm.Dispose()
		
		If GraphicOptions.LinkGraphToTable = True Then
			FormMain.MainStartDate = StartDate
			FormMain.MainEndDate = EndDate
			FormMain.cmbShow.Text = cmbShow.Text
			FormMain.Show_Table(TableIncome, TableIncomeView, FormMain.dgvIncome)
			FormMain.Show_Table(TableExpFix, TableExpFixView, FormMain.dgvExpFix)
			FormMain.Show_Table(TableExpVar, TableExpVarView, FormMain.dgvExpVar)
		End If
		
		'wichtig: Oberfläche aktualisieren
		lblShowValue.Text = ""
		lblShowValue.Visible = False
		ShowLegendEvaluation()
		Draw_Chart()
		
		'Load Statusbar
		Update_StatusBar()
		
	End Sub
	
	
	Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
		
		' Opens the page's help in the default browser. Any language other than German, Spanish
		' included, gets the English page.
		Select Case MainOptions.Language
			Case "Deutsch"
				Process.Start("http://www.budget-help.example/eval_01.php?show=&os=win")
			Case "English"
				Process.Start("http://www.budget-help.example/eval_01_en.php?show=&os=win")
			Case Else
				Process.Start("http://www.budget-help.example/eval_01_en.php?show=&os=win")
		End Select
		
	End Sub
	
    Public Sub Draw_Chart()

        'I need g - Grafic handle
        Dim g As Graphics = Nothing
        ' Under Mono the expose events of a closed dialog or a moved label come late; handled
        ' here first, they no longer wipe the chart drawn below.
        Application.DoEvents()

        ' Each branch sets the background color and calls Refresh, which clears the previous
        ' drawing, before creating the Graphics. What is drawn through CreateGraphics is not kept
        ' when picEval repaints, so the chart must be drawn again after anything that invalidates
        ' the box.
        If EvalName = "Overview" Then
            picEval.BackColor = GraphicOptions.OvervBackgroundCol
            picEval.Refresh()
            g = picEval.CreateGraphics()

            If rdbOvervMonthly.Checked = True Then
                ' The monthly overview is drawn only when all three monthly distribution tables
                ' exist; otherwise only the background shows.
                If Not IsNothing(TableMonthlyDistrInc) And Not IsNothing(TableMonthlyDistrExpFix) And Not IsNothing(TableMonthlyDistrExpVar) Then
                    Draw_Overview_Long(g, GraphicOptions.OvervShadow)
                End If
            Else
                ' The short overview uses only the three evaluation sums.
                Draw_Overview_Short(g, EvalSumInc, EvalSumExpFix, EvalSumExpVar, GraphicOptions.OvervShadow)
            End If

        ElseIf EvalName = "Expenses" Then
            picEval.BackColor = GraphicOptions.ExpBackgroundCol
            picEval.Refresh()
            g = picEval.CreateGraphics()

            ' A True ExpChartType draws a pie chart and False draws columns. The checked radio
            ' button chooses which name and amount pair is used, and if none is checked nothing is
            ' drawn.
            If GraphicOptions.ExpChartType = True Then
                If rdbDistrIncome.Checked = True Then
                    Call Draw_PieChart(g, Sum_NameInc, Sum_AmountInc, picEval, GraphicOptions.ExpShadow)
                ElseIf rdbDistrExpFix.Checked = True Then
                    Call Draw_PieChart(g, Sum_NameExpFix, Sum_AmountExpFix, picEval, GraphicOptions.ExpShadow)
                ElseIf rdbDistrExpVar.Checked = True Then
                    Call Draw_PieChart(g, Sum_NameExpVar, Sum_AmountExpVar, picEval, GraphicOptions.ExpShadow)
                ElseIf rdbDistrExpAll.Checked = True Then
                    Call Draw_PieChart(g, Sum_NameExpAll, Sum_AmountExpAll, picEval, GraphicOptions.ExpShadow)
                End If
            Else

                If rdbDistrIncome.Checked = True Then
                    Call Draw_ColumnChart(g, Sum_NameInc, Sum_AmountInc, picEval, GraphicOptions.ExpShadow)
                ElseIf rdbDistrExpFix.Checked = True Then
                    Call Draw_ColumnChart(g, Sum_NameExpFix, Sum_AmountExpFix, picEval, GraphicOptions.ExpShadow)
                ElseIf rdbDistrExpVar.Checked = True Then
                    Call Draw_ColumnChart(g, Sum_NameExpVar, Sum_AmountExpVar, picEval, GraphicOptions.ExpShadow)
                ElseIf rdbDistrExpAll.Checked = True Then
                    Call Draw_ColumnChart(g, Sum_NameExpAll, Sum_AmountExpAll, picEval, GraphicOptions.ExpShadow)
                End If

            End If

        ElseIf EvalName = "Development" Then
            picEval.BackColor = GraphicOptions.DevBackgroundCol
            picEval.Refresh()
            g = picEval.CreateGraphics()

            ' The development chart takes the matching development table together with the names
            ' and per-item show flags.
            If rdbDistrIncome.Checked = True Then
                Call Draw_DevelopmentChart(g, TableDevelopmentInc, Sum_NameInc, Sum_ShowInc)
            ElseIf rdbDistrExpFix.Checked = True Then
                Call Draw_DevelopmentChart(g, TableDevelopmentExpFix, Sum_NameExpFix, Sum_ShowExpFix)
            ElseIf rdbDistrExpVar.Checked = True Then
                Call Draw_DevelopmentChart(g, TableDevelopmentExpVar, Sum_NameExpVar, Sum_ShowExpVar)
            ElseIf rdbDistrExpAll.Checked = True Then
                Call Draw_DevelopmentChart(g, TableDevelopmentExpAll, Sum_NameExpAll, Sum_ShowExpAll)
            End If

        End If

        ' g stays Nothing when EvalName matches no page, so it is disposed only when one was
        ' created.
        If g IsNot Nothing Then g.Dispose()

    End Sub


End Class
