''' <summary>
''' Options dialog for the graphic evaluation. On load it copies the global GraphicOptions into the
''' working copy TempGraphOptions and shows the values on four tab pages. Every control handler
''' writes only into that copy, and only btnOK_Click copies it back into GraphicOptions before
''' closing, so closing any other way leaves GraphicOptions as it was. The income/expense and
''' development category colors are shown in two grids that Show_CategColors rebuilds from the
''' category name arrays on FormEvaluation and from the copy's color arrays. ChangeColor and the
''' reset context menu edit those arrays and then rebuild the grid. Captions, tooltips and prompts
''' are set in German when MainOptions.Language is "Deutsch" and in English otherwise, and EvalName
''' must be set before the form loads because it picks the starting tab.
''' </summary>
Public Class frmEvalOptions

    ''' <summary>
    ''' Backing field of EvalName; read once in frmEvalOptions_Load to choose the tab page shown
    ''' first.
    ''' </summary>
    Private _EvalName As String
    ''' <summary>
    ''' Working copy of the options that all controls edit; filled from GraphicOptions on load and
    ''' written back only when OK is pressed.
    ''' </summary>
    Private TempGraphOptions As GraphicOpt
    ''' <summary>
    ''' Tooltips created in SetLanguageEvalOptions; the array is re-dimensioned there, so any
    ''' earlier array is dropped.
    ''' </summary>
    Private ttpButtons() As ToolTip
    ''' <summary>
    ''' Table bound to dgvExpColCateg; Show_CategColors replaces it with a new table through its
    ''' ByRef parameter on every rebuild.
    ''' </summary>
    Private TempTableCategColorsExp As DataTable
    ''' <summary>
    ''' Table bound to dgvDevColCateg, replaced on every rebuild in the same way as
    ''' TempTableCategColorsExp.
    ''' </summary>
    Private TempTableCategColorsDev As DataTable

    ''' <summary>
    ''' The values "Overview", "Expenses" and "Development" open the matching tab; any other value,
    ''' including Nothing, opens the General tab.
    ''' </summary>
    Public Property EvalName() As String
        Get
            Return _EvalName
        End Get
        Set(value As String)
            _EvalName = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters: the texts are localised first, then the options are copied into
    ''' TempGraphOptions, and only then are the controls filled from that copy. Setting Checked on
    ''' the check boxes and radio buttons fires their CheckedChanged handlers, which write the same
    ''' values back into the copy.
    ''' </summary>
    Private Sub frmEvalOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        'set language
        SetLanguageEvalOptions()

        'copy all options to temporary pane
        Swap_GraphicOptions(TempGraphOptions, GraphicOptions)

        'select tab
        If EvalName = "Overview" Then
            ' Tab pages are looked up by their control names, so renaming a page in the designer
            ' would break this selection.
            tabOptions.SelectedTab = tabOptions.TabPages("tabOverview")
        ElseIf EvalName = "Expenses" Then
            tabOptions.SelectedTab = tabOptions.TabPages("tabIncExp")
        ElseIf EvalName = "Development" Then
            tabOptions.SelectedTab = tabOptions.TabPages("tabDevelopment")
        Else
            tabOptions.SelectedTab = tabOptions.TabPages("tabGeneral")
        End If

        'show parameter in 'General' tab
        chkGenLinkGraphTable.Checked = GraphicOptions.LinkGraphToTable
        ' Both radio buttons are set explicitly. Both of their handlers store
        ' rdbGenPrintPortr.Checked, so PrintPortrait in the copy ends up matching what is
        ' displayed.
        If GraphicOptions.PrintPortrait Then
            rdbGenPrintPortr.Checked = True
            rdbGenPrintLandsc.Checked = False
        Else
            rdbGenPrintPortr.Checked = False
            rdbGenPrintLandsc.Checked = True
        End If

        'show parameter in 'Overview' tab
        lblOvervBackgrValue.BackColor = TempGraphOptions.OvervBackgroundCol
        lblOvervIncValue.BackColor = TempGraphOptions.OvervColumnCol_1
        lblOvervExpFixValue.BackColor = TempGraphOptions.OvervColumnCol_2
        lblOvervExpVarValue.BackColor = TempGraphOptions.OvervColumnCol_3
        lblOvervProfitValue.BackColor = TempGraphOptions.OvervColumnCol_4
        chkOvervShowValues.Checked = TempGraphOptions.OvervShowValues
        chkOvervShadow.Checked = TempGraphOptions.OvervShadow

        'show parameter in 'Income/Expenses' tab
        lblExpBackgrValue.BackColor = TempGraphOptions.ExpBackgroundCol
        chkExpShowValue.Checked = TempGraphOptions.ExpShowValues
        chkExpShadow.Checked = TempGraphOptions.ExpShadow
        ' ExpChartType True stands for the pie chart and False for the column chart, which matches
        ' rdbExpPieChart_CheckedChanged and rdbExpColChart_CheckedChanged.
        If TempGraphOptions.ExpChartType Then
            rdbExpPieChart.Checked = True
            rdbExpColChart.Checked = False
        Else
            rdbExpPieChart.Checked = False
            rdbExpColChart.Checked = True
        End If
        ' Both grids share cmnContextColors. Its reset item decides from the selected tab page
        ' which color array to reset.
        dgvExpColCateg.ContextMenuStrip = cmnContextColors
        ' Builds the category rows and colors the first column from ExpDistrColors in the copy.
        Show_CategColors(TempTableCategColorsExp, dgvExpColCateg, TempGraphOptions.ExpDistrColors)

        'show parameter in 'Development' tab
        lblDevBackgrValue.BackColor = TempGraphOptions.DevBackgroundCol
        chkDevGridLines.Checked = TempGraphOptions.DevGridLines
        dgvDevColCateg.ContextMenuStrip = cmnContextColors
        ' Builds the development grid in the same way from DevDistrColors in the copy.
        Show_CategColors(TempTableCategColorsDev, dgvDevColCateg, TempGraphOptions.DevDistrColors)
    End Sub

    ''' <summary>
    ''' Asks before resetting only when the current tab's color array differs from the defaults. If
    ''' the array length differs from the ten defaults, or if the array is Nothing, the flag stays
    ''' True and nothing is asked or reset. Example: ExpDistrColors with indices 0..9 whose entry 3
    ''' is not the default color gives bTempColorIsDefault = False, so the prompt appears.
    ''' </summary>
    Private Sub cmnResetColors_Click(sender As Object, e As EventArgs) Handles cmnResetColors.Click
        'Purpose: Ask for Resetting / Do Reset colors of income and expense categories

        'local declaration
        Dim YesNo As MsgBoxResult
        Dim bTempColorIsDefault As Boolean
        Dim iColors As Integer
        Dim DefaultColors() As Color

        'initialization
        bTempColorIsDefault = True
        ' ReDim 9 gives ten entries, indices 0..9, which Initialize_Colors then fills with the
        ' default scheme.
        ReDim DefaultColors(9)
        Initialize_Colors(DefaultColors)

        'Check, if selected option differs from default option
        If tabOptions.SelectedTab.TabIndex = 2 Then
            If Not IsNothing(TempGraphOptions.ExpDistrColors) And Not IsNothing(DefaultColors) Then
                If UBound(TempGraphOptions.ExpDistrColors) = UBound(DefaultColors) Then
                    ' Stops at the first differing color; one difference is enough to offer the
                    ' reset.
                    For iColors = 0 To UBound(DefaultColors)
                        If TempGraphOptions.ExpDistrColors(iColors) <> DefaultColors(iColors) Then
                            bTempColorIsDefault = False
                            Exit For
                        End If
                    Next
                End If
            End If
        ElseIf tabOptions.SelectedTab.TabIndex = 3 Then
            If Not IsNothing(TempGraphOptions.DevDistrColors) And Not IsNothing(DefaultColors) Then
                If UBound(TempGraphOptions.DevDistrColors) = UBound(DefaultColors) Then
                    For iColors = 0 To UBound(DefaultColors)
                        If TempGraphOptions.DevDistrColors(iColors) <> DefaultColors(iColors) Then
                            bTempColorIsDefault = False
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        'Reset colors
        If Not bTempColorIsDefault Then
            ' Only "Deutsch" gets a German prompt; "English" and every other language setting get
            ' the same English text.
            Select Case MainOptions.Language
                Case "Deutsch"
                    YesNo = MsgBox("Möchten Sie wirklich alle Farben auf Voreinstellung zurücksetzen?", MsgBoxStyle.YesNo, MsgTitle)
                Case "English"
                    YesNo = MsgBox("Do you really want to reset all colors to initial settings?", MsgBoxStyle.YesNo, MsgTitle)
                Case Else
                    YesNo = MsgBox("Do you really want to reset all colors to initial settings?", MsgBoxStyle.YesNo, MsgTitle)
            End Select

            ' On Yes, the copy's array itself is passed to Initialize_Colors, the same routine
            ' that produced DefaultColors. The grid is then rebuilt so its first column shows the
            ' reset colors. GraphicOptions changes only if OK is pressed afterwards.
            If YesNo = vbYes Then
                If tabOptions.SelectedTab.TabIndex = 2 Then
                    Initialize_Colors(TempGraphOptions.ExpDistrColors)
                    Show_CategColors(TempTableCategColorsExp, dgvExpColCateg, TempGraphOptions.ExpDistrColors)
                ElseIf tabOptions.SelectedTab.TabIndex = 3 Then
                    Initialize_Colors(TempGraphOptions.DevDistrColors)
                    Show_CategColors(TempTableCategColorsDev, dgvDevColCateg, TempGraphOptions.DevDistrColors)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each time the income/expense or development page becomes active, its grid is rebuilt from
    ''' the current name arrays and from the copy's colors, so it shows any change made since it was
    ''' last drawn.
    ''' </summary>
    Private Sub tabOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabOptions.SelectedIndexChanged
        If tabOptions.SelectedIndex = 2 Then
            Show_CategColors(TempTableCategColorsExp, dgvExpColCateg, TempGraphOptions.ExpDistrColors)
        ElseIf tabOptions.SelectedIndex = 3 Then
            Show_CategColors(TempTableCategColorsDev, dgvDevColCateg, TempGraphOptions.DevDistrColors)
        End If
    End Sub

    ''' <summary>
    ''' Commits the working copy. Swap_GraphicOptions copies every field and gives GraphicOptions
    ''' color arrays of its own, so later edits to the copy do not reach it.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        'Purpose: Take over all settings made in option pane

        Swap_GraphicOptions(GraphicOptions, TempGraphOptions)
        Close()
    End Sub

    ''' <summary>
    ''' Like the other check box handlers, this writes only into the copy; nothing takes effect
    ''' until OK.
    ''' </summary>
    Private Sub chkGenLinkGraphTable_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenLinkGraphTable.CheckedChanged
        TempGraphOptions.LinkGraphToTable = chkGenLinkGraphTable.Checked
    End Sub

    ''' <summary>
    ''' Stores whether portrait is checked.
    ''' </summary>
    Private Sub rdbGenPrintPortr_CheckedChanged(sender As Object, e As EventArgs) Handles rdbGenPrintPortr.CheckedChanged
        TempGraphOptions.PrintPortrait = rdbGenPrintPortr.Checked
    End Sub

    ''' <summary>
    ''' Also reads rdbGenPrintPortr rather than rdbGenPrintLandsc, so PrintPortrait is True exactly
    ''' when portrait is checked, whichever of the two handlers fires.
    ''' </summary>
    Private Sub rdbGenPrintLandsc_CheckedChanged(sender As Object, e As EventArgs) Handles rdbGenPrintLandsc.CheckedChanged
        TempGraphOptions.PrintPortrait = rdbGenPrintPortr.Checked
    End Sub


    ''' <summary>
    ''' Double-clicking a color swatch label runs the same handler as its button.
    ''' </summary>
    Private Sub lblOvervBackgrValue_DoubleClick(sender As Object, e As EventArgs) Handles lblOvervBackgrValue.DoubleClick
        btnOvervBackgr_Click(sender, e)
    End Sub

    Private Sub lblOvervIncValue_DoubleClick(sender As Object, e As EventArgs) Handles lblOvervIncValue.DoubleClick
        btnOvervIncome_Click(sender, e)
    End Sub

    Private Sub lblOvervExpFixValue_DoubleClick(sender As Object, e As EventArgs) Handles lblOvervExpFixValue.DoubleClick
        btnOvervExpFix_Click(sender, e)
    End Sub

    Private Sub lblOvervExpVarValue_DoubleClick(sender As Object, e As EventArgs) Handles lblOvervExpVarValue.DoubleClick
        btnOvervExpVar_Click(sender, e)
    End Sub

    Private Sub lblOvervProfitValue_DoubleClick(sender As Object, e As EventArgs) Handles lblOvervProfitValue.DoubleClick
        btnOvervProfit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Each color button follows this pattern: the dialog opens preset with the current color from
    ''' the copy, and only on OK is the chosen color stored in the copy and shown on the swatch
    ''' label. Cancel leaves both unchanged.
    ''' </summary>
    Private Sub btnOvervBackgr_Click(sender As Object, e As EventArgs) Handles btnOvervBackgr.Click
        cldEvalOptions.Color = TempGraphOptions.OvervBackgroundCol
        If cldEvalOptions.ShowDialog() = DialogResult.OK Then
            TempGraphOptions.OvervBackgroundCol = cldEvalOptions.Color
            lblOvervBackgrValue.BackColor = cldEvalOptions.Color
        End If
    End Sub

    Private Sub btnOvervIncome_Click(sender As Object, e As EventArgs) Handles btnOvervIncome.Click
        ' Column color 1 of the overview chart, shown on the income swatch.
        cldEvalOptions.Color = TempGraphOptions.OvervColumnCol_1
        If cldEvalOptions.ShowDialog() = DialogResult.OK Then
            TempGraphOptions.OvervColumnCol_1 = cldEvalOptions.Color
            lblOvervIncValue.BackColor = cldEvalOptions.Color
        End If
    End Sub

    Private Sub btnOvervExpFix_Click(sender As Object, e As EventArgs) Handles btnOvervExpFix.Click
        ' Column color 2, shown on the fixed expenses swatch.
        cldEvalOptions.Color = TempGraphOptions.OvervColumnCol_2
        If cldEvalOptions.ShowDialog() = DialogResult.OK Then
            TempGraphOptions.OvervColumnCol_2 = cldEvalOptions.Color
            lblOvervExpFixValue.BackColor = cldEvalOptions.Color
        End If
    End Sub

    Private Sub btnOvervExpVar_Click(sender As Object, e As EventArgs) Handles btnOvervExpVar.Click
        ' Column color 3, shown on the variable expenses swatch.
        cldEvalOptions.Color = TempGraphOptions.OvervColumnCol_3
        If cldEvalOptions.ShowDialog() = DialogResult.OK Then
            TempGraphOptions.OvervColumnCol_3 = cldEvalOptions.Color
            lblOvervExpVarValue.BackColor = cldEvalOptions.Color
        End If
    End Sub

    Private Sub btnOvervProfit_Click(sender As Object, e As EventArgs) Handles btnOvervProfit.Click
        ' Column color 4, shown on the profit/loss swatch.
        cldEvalOptions.Color = TempGraphOptions.OvervColumnCol_4
        If cldEvalOptions.ShowDialog() = DialogResult.OK Then
            TempGraphOptions.OvervColumnCol_4 = cldEvalOptions.Color
            lblOvervProfitValue.BackColor = cldEvalOptions.Color
        End If
    End Sub

    Private Sub chkOvervShowValues_CheckedChanged(sender As Object, e As EventArgs) Handles chkOvervShowValues.CheckedChanged
        TempGraphOptions.OvervShowValues = chkOvervShowValues.Checked
    End Sub

    Private Sub chkOvervShadow_CheckedChanged(sender As Object, e As EventArgs) Handles chkOvervShadow.CheckedChanged
        TempGraphOptions.OvervShadow = chkOvervShadow.Checked
    End Sub


    Private Sub lblExpBackgrValue_DoubleClick(sender As Object, e As EventArgs) Handles lblExpBackgrValue.DoubleClick
        btnExpBackgr_Click(sender, e)
    End Sub

    Private Sub btnExpBackgr_Click(sender As Object, e As EventArgs) Handles btnExpBackgr.Click
        cldEvalOptions.Color = TempGraphOptions.ExpBackgroundCol
        If cldEvalOptions.ShowDialog() = DialogResult.OK Then
            TempGraphOptions.ExpBackgroundCol = cldEvalOptions.Color
            lblExpBackgrValue.BackColor = cldEvalOptions.Color
        End If
    End Sub

    ''' <summary>
    ''' True when the pie chart option is checked.
    ''' </summary>
    Private Sub rdbExpPieChart_CheckedChanged(sender As Object, e As EventArgs) Handles rdbExpPieChart.CheckedChanged
        TempGraphOptions.ExpChartType = rdbExpPieChart.Checked
    End Sub

    ''' <summary>
    ''' Reads rdbExpPieChart as well, so ExpChartType stays True exactly when the pie chart is
    ''' checked, whichever radio button raised the event.
    ''' </summary>
    Private Sub rdbExpColChart_CheckedChanged(sender As Object, e As EventArgs) Handles rdbExpColChart.CheckedChanged
        TempGraphOptions.ExpChartType = rdbExpPieChart.Checked
    End Sub

    Private Sub chkExpShowValue_CheckedChanged(sender As Object, e As EventArgs) Handles chkExpShowValue.CheckedChanged
        TempGraphOptions.ExpShowValues = chkExpShowValue.Checked
    End Sub

    Private Sub chkExpShadow_CheckedChanged(sender As Object, e As EventArgs) Handles chkExpShadow.CheckedChanged
        TempGraphOptions.ExpShadow = chkExpShadow.Checked
    End Sub

    ''' <summary>
    ''' Double-clicking the grid changes the color of the selected category row, as the button does.
    ''' </summary>
    Private Sub dgvExpColCateg_DoubleClick(sender As Object, e As EventArgs) Handles dgvExpColCateg.DoubleClick
        btnExpColCateg_Click(sender, e)
    End Sub

    Private Sub btnExpColCateg_Click(sender As Object, e As EventArgs) Handles btnExpColCateg.Click
        ' ExpDistrColors is passed by reference, so ChangeColor writes the new color straight into
        ' the copy's array.
        ChangeColor(dgvExpColCateg, TempGraphOptions.ExpDistrColors, TempTableCategColorsExp)
    End Sub

    Private Sub lblDevBackgrValue_DoubleClick(sender As Object, e As EventArgs) Handles lblDevBackgrValue.DoubleClick
        btnDevBackgr_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same preset-then-confirm pattern as the other background buttons, for the development chart.
    ''' </summary>
    Private Sub btnDevBackgr_Click(sender As Object, e As EventArgs) Handles btnDevBackgr.Click
        cldEvalOptions.Color = TempGraphOptions.DevBackgroundCol
        If cldEvalOptions.ShowDialog() = DialogResult.OK Then
            TempGraphOptions.DevBackgroundCol = cldEvalOptions.Color
            lblDevBackgrValue.BackColor = cldEvalOptions.Color
        End If
    End Sub

    Private Sub chkDevGridLines_CheckedChanged(sender As Object, e As EventArgs) Handles chkDevGridLines.CheckedChanged
        TempGraphOptions.DevGridLines = chkDevGridLines.Checked
    End Sub

    Private Sub dgvDevColCateg_DoubleClick(sender As Object, e As EventArgs) Handles dgvDevColCateg.DoubleClick
        btnDevColCateg_Click(sender, e)
    End Sub

    Private Sub btnDevColCateg_Click(sender As Object, e As EventArgs) Handles btnDevColCateg.Click
        ' Changes an entry of DevDistrColors in the copy for the selected row of the development
        ' grid.
        ChangeColor(dgvDevColCateg, TempGraphOptions.DevDistrColors, TempTableCategColorsDev)
    End Sub


    ''' <summary>
    ''' Creates the tooltips and sets every caption in the language from MainOptions.Language.
    ''' "Deutsch" gives German texts; "English" and every other value give the same English texts.
    ''' frmEvalOptions_Load calls it before any option value is shown.
    ''' </summary>
    Private Sub SetLanguageEvalOptions()
        'Purpose: Set language

        'local declarations
        Dim iButtons As Integer

        ' ReDim 16 gives 17 tooltips, indices 0..16.
        ReDim ttpButtons(16)

        'initialize all buttons
        For iButtons = 0 To UBound(ttpButtons)
            ' Each tooltip is added to the form's components container, which holds it for the
            ' life of the form.
            ttpButtons(iButtons) = New ToolTip(Me.components)
        Next

        'select language
        Select Case MainOptions.Language
            Case "Deutsch"
                'Menu
                Me.Text = "Optionen..."

                'Buttons
                ttpButtons(0).SetToolTip(Me.btnOvervBackgr, "Klicken um Hintergrundfarbe für Übersicht zu wählen...")
                ttpButtons(1).SetToolTip(Me.lblOvervBackgrValue, "Doppel-klicken um Hintergrundfarbe für Übersicht zu wählen...")
                ttpButtons(2).SetToolTip(Me.btnExpBackgr, "Klicken um Hintergrundfarbe für Einkommen/Ausgaben zu wählen...")
                ttpButtons(3).SetToolTip(Me.lblExpBackgrValue, "Doppel-klicken um Hintergrundfarbe für Einkommen/Ausgaben zu wählen...")
                ttpButtons(4).SetToolTip(Me.btnDevBackgr, "Klicken um Hintergrundfarbe für Entwicklung zu wählen...")
                ttpButtons(5).SetToolTip(Me.lblDevBackgrValue, "Doppel-klicken um Hintergrundfarbe für Entwicklung zu wählen...")
                ttpButtons(6).SetToolTip(Me.btnOvervIncome, "Klicken um Säulenfarbe für Einkommen zu wählen...")
                ttpButtons(7).SetToolTip(Me.lblOvervIncValue, "Doppel-klicken um Säulenfarbe für Einkommen zu wählen...")
                ttpButtons(8).SetToolTip(Me.btnOvervExpFix, "Klicken um Säulenfarbe für fixe Ausgaben zu wählen...")
                ttpButtons(9).SetToolTip(Me.lblOvervExpFixValue, "Doppel-klicken um Säulenfarbe für fixe Ausgaben zu wählen...")
                ttpButtons(10).SetToolTip(Me.btnOvervExpVar, "Klicken um Säulenfarbe für variable Ausgaben zu wählen...")
                ttpButtons(11).SetToolTip(Me.lblOvervExpVarValue, "Doppel-klicken um Säulenfarbe für variable Ausgaben zu wählen...")
                ttpButtons(12).SetToolTip(Me.btnOvervProfit, "Klicken um Säulenfarbe für Gewinn / Verlust zu wählen...")
                ttpButtons(13).SetToolTip(Me.lblOvervProfitValue, "Doppel-klicken um Säulenfarbe für Gewinn / Verlust zu wählen...")
                ttpButtons(14).SetToolTip(Me.btnExpColCateg, "Klicken um Säulenfarbe für selektierte Einnahme oder Ausgabe zu wählen...")
                ttpButtons(15).SetToolTip(Me.dgvExpColCateg, "Doppel-klicken um Säulenfarbe für selektierte Einnahme oder Ausgabe zu wählen...")
                ' A single ToolTip can carry texts for several controls, so entries 14 and 15 also
                ' describe the development button and grid.
                ttpButtons(14).SetToolTip(Me.btnDevColCateg, "Klicken um Säulenfarbe für selektierte Einnahme oder Ausgabe zu wählen...")
                ttpButtons(15).SetToolTip(Me.dgvDevColCateg, "Doppel-klicken um Säulenfarbe für selektierte Einnahme oder Ausgabe zu wählen...")

                'Context Menu
                Me.cmnResetColors.Text = "Alle Farben zurücksetzen..."

                'Tab captions
                Me.tabGeneral.Text = "Allgemein"
                Me.tabOverview.Text = "Übersichten"
                Me.tabIncExp.Text = "Einnahmen/Ausgaben"
                Me.tabDevelopment.Text = "Entwicklung"

                'General
                Me.chkGenLinkGraphTable.Text = "Tabelle und grafische Auswertung verlinken..."
                Me.grpGenPrintFormat.Text = "Druck Format"
                Me.rdbGenPrintPortr.Text = "Hochformat"
                Me.rdbGenPrintLandsc.Text = "Querformat"

                'Overview
                Me.lblOvervBackgr.Text = "Hintergrund"
                Me.lblOvervIncome.Text = "Einkommen"
                Me.lblOvervExpFix.Text = "Fixe Ausgaben"
                Me.lblOvervExpVar.Text = "Variable Ausgaben"
                Me.lblOvervProfit.Text = "Gewinn / Verlust"
                Me.chkOvervShowValues.Text = "Werte anzeigen..."
                Me.chkOvervShadow.Text = "Schatten..."

                'Income/Expenses
                Me.lblExpBackgr.Text = "Hintergrund"
                ' Captions are set per control name, so a control added in the designer needs a
                ' line in each of the three language branches.
                Me.lblExpColCateg.Text = "Sӓulenfarben..."
                Me.rdbExpPieChart.Text = "Tortendiagramm"
                Me.rdbExpColChart.Text = "Sӓulendiagramm"
                Me.chkExpShowValue.Text = "Werte anzeigen..."
                Me.chkExpShadow.Text = "Schatten..."

                'Development
                Me.lblDevBackgr.Text = "Hintergrund"
                Me.lblDevColCateg.Text = "Sӓulenfarben..."
                Me.chkDevGridLines.Text = "Gitternetzlinien anzeigen..."

            Case "English"
                'Menu
                Me.Text = "Options..."

                'Buttons
                ttpButtons(0).SetToolTip(Me.btnOvervBackgr, "Click to select background color for overview...")
                ttpButtons(1).SetToolTip(Me.lblOvervBackgrValue, "Double-click to select background color for overview...")
                ttpButtons(2).SetToolTip(Me.btnExpBackgr, "Click to select background color for income/expenses...")
                ttpButtons(3).SetToolTip(Me.lblExpBackgrValue, "Double-click to select background color for income/expenses...")
                ttpButtons(4).SetToolTip(Me.btnDevBackgr, "Click to select background color for development...")
                ttpButtons(5).SetToolTip(Me.lblDevBackgrValue, "Double-click to select background color for development...")
                ttpButtons(6).SetToolTip(Me.btnOvervIncome, "Click to select column color for income...")
                ttpButtons(7).SetToolTip(Me.lblOvervIncValue, "Double-click to select column color for income...")
                ttpButtons(8).SetToolTip(Me.btnOvervExpFix, "Click to select column color for fixed expenses...")
                ttpButtons(9).SetToolTip(Me.lblOvervExpFixValue, "Double-click to select column color for fixed expenses...")
                ttpButtons(10).SetToolTip(Me.btnOvervExpVar, "Click to select column color for variable expenses...")
                ttpButtons(11).SetToolTip(Me.lblOvervExpVarValue, "Double-click to select column color for variable expenses...")
                ttpButtons(12).SetToolTip(Me.btnOvervProfit, "Click to select column color for profit / loss...")
                ttpButtons(13).SetToolTip(Me.lblOvervProfitValue, "Double-click to select column color for profit / loss...")
                ttpButtons(14).SetToolTip(Me.btnExpColCateg, "Click to select column color for selected income or expense...")
                ttpButtons(15).SetToolTip(Me.dgvExpColCateg, "Double-click to select column color for selected income or expense...")
                ttpButtons(14).SetToolTip(Me.btnDevColCateg, "Click to select column color for selected income or expense...")
                ttpButtons(15).SetToolTip(Me.dgvDevColCateg, "Double-click to select column color for selected income or expense...")

                'Context Menu
                Me.cmnResetColors.Text = "Reset all colors..."

                'Tab captions
                Me.tabGeneral.Text = "General"
                Me.tabOverview.Text = "Overviews"
                Me.tabIncExp.Text = "Income/Expenses"
                Me.tabDevelopment.Text = "Development"

                'General
                Me.chkGenLinkGraphTable.Text = "Link graphic evaluation and table..."
                Me.grpGenPrintFormat.Text = "Print format"
                Me.rdbGenPrintPortr.Text = "Portrait"
                Me.rdbGenPrintLandsc.Text = "Landscape"

                'Overview
                Me.lblOvervBackgr.Text = "Background"
                Me.lblOvervIncome.Text = "Income"
                Me.lblOvervExpFix.Text = "Fixed Expenses"
                Me.lblOvervExpVar.Text = "Variable Expenses"
                Me.lblOvervProfit.Text = "Profit / Loss"
                Me.chkOvervShowValues.Text = "Show values..."
                Me.chkOvervShadow.Text = "Shadow..."

                'Income/Expenses
                Me.lblExpBackgr.Text = "Background"
                Me.lblExpColCateg.Text = "Column Colors..."
                Me.rdbExpPieChart.Text = "Pie Chart"
                Me.rdbExpColChart.Text = "Column Chart"
                Me.chkExpShowValue.Text = "Show Values..."
                Me.chkExpShadow.Text = "Shadow..."

                'Development
                Me.lblDevBackgr.Text = "Background"
                Me.lblDevColCateg.Text = "Column Colors..."
                Me.chkDevGridLines.Text = "Show Gridlines..."

            ' Same English texts as the "English" branch, used for any other language setting.
            Case Else
                'Menu
                Me.Text = "Options..."

                'Buttons
                ttpButtons(0).SetToolTip(Me.btnOvervBackgr, "Click to select background color for overview...")
                ttpButtons(1).SetToolTip(Me.lblOvervBackgrValue, "Double-click to select background color for overview...")
                ttpButtons(2).SetToolTip(Me.btnExpBackgr, "Click to select background color for income/expenses...")
                ttpButtons(3).SetToolTip(Me.lblExpBackgrValue, "Double-click to select background color for income/expenses...")
                ttpButtons(4).SetToolTip(Me.btnDevBackgr, "Click to select background color for development...")
                ttpButtons(5).SetToolTip(Me.lblDevBackgrValue, "Double-click to select background color for development...")
                ttpButtons(6).SetToolTip(Me.btnOvervIncome, "Click to select column color for income...")
                ttpButtons(7).SetToolTip(Me.lblOvervIncValue, "Double-click to select column color for income...")
                ttpButtons(8).SetToolTip(Me.btnOvervExpFix, "Click to select column color for fixed expenses...")
                ttpButtons(9).SetToolTip(Me.lblOvervExpFixValue, "Double-click to select column color for fixed expenses...")
                ttpButtons(10).SetToolTip(Me.btnOvervExpVar, "Click to select column color for variable expenses...")
                ttpButtons(11).SetToolTip(Me.lblOvervExpVarValue, "Double-click to select column color for variable expenses...")
                ttpButtons(12).SetToolTip(Me.btnOvervProfit, "Click to select column color for profit / loss...")
                ttpButtons(13).SetToolTip(Me.lblOvervProfitValue, "Double-click to select column color for profit / loss...")
                ttpButtons(14).SetToolTip(Me.btnExpColCateg, "Click to select column color for selected income or expense...")
                ttpButtons(15).SetToolTip(Me.dgvExpColCateg, "Double-click to select column color for selected income or expense...")
                ttpButtons(14).SetToolTip(Me.btnDevColCateg, "Click to select column color for selected income or expense...")
                ttpButtons(15).SetToolTip(Me.dgvDevColCateg, "Double-click to select column color for selected income or expense...")

                'Context Menu
                Me.cmnResetColors.Text = "Reset all colors..."

                'General
                Me.chkGenLinkGraphTable.Text = "Link graphic evaluation and table..."
                Me.grpGenPrintFormat.Text = "Print format"
                Me.rdbGenPrintPortr.Text = "Portrait"
                Me.rdbGenPrintLandsc.Text = "Landscape"

                'Tab captions
                Me.tabGeneral.Text = "General"
                Me.tabOverview.Text = "Overviews"
                Me.tabIncExp.Text = "Income/Expenses"
                Me.tabDevelopment.Text = "Development"

                'Overview
                Me.lblOvervBackgr.Text = "Background"
                Me.lblOvervIncome.Text = "Income"
                Me.lblOvervExpFix.Text = "Fixed Expenses"
                Me.lblOvervExpVar.Text = "Variable Expenses"
                Me.lblOvervProfit.Text = "Profit / Loss"
                Me.chkOvervShowValues.Text = "Show values..."
                Me.chkOvervShadow.Text = "Shadow..."

                'Income/Expenses
                Me.lblExpBackgr.Text = "Background"
                Me.lblExpColCateg.Text = "Column Colors..."
                Me.rdbExpPieChart.Text = "Pie Chart"
                Me.rdbExpColChart.Text = "Column Chart"
                Me.chkExpShowValue.Text = "Show Values..."
                Me.chkExpShadow.Text = "Shadow..."

                'Development
                Me.lblDevBackgr.Text = "Background"
                Me.lblDevColCateg.Text = "Column Colors..."
                Me.chkDevGridLines.Text = "Show Gridlines..."
        End Select
    End Sub

    ''' <summary>
    ''' Copies every option from OptionSource into OptionTarget and leaves the source unchanged.
    ''' Both color arrays of the source must be non-Nothing, because UBound is taken on them. Each
    ''' target array is re-dimensioned to the source's upper bound and filled element by element, so
    ''' the two option sets never share an array. Example: a source ExpDistrColors with indices 0..9
    ''' gives the target a new array with indices 0..9 holding the same ten colors.
    ''' </summary>
    Private Sub Swap_GraphicOptions(ByRef OptionTarget As GraphicOpt, OptionSource As GraphicOpt)
        'Purpose: Copy all option settings from source to target

        'local declaration
        Dim iDistrCol As Integer

        'General and overview
        OptionTarget.LinkGraphToTable = OptionSource.LinkGraphToTable
        OptionTarget.PrintPortrait = OptionSource.PrintPortrait
        OptionTarget.OvervShowValues = OptionSource.OvervShowValues
        OptionTarget.OvervShadow = OptionSource.OvervShadow
        OptionTarget.OvervBackgroundCol = OptionSource.OvervBackgroundCol
        OptionTarget.OvervColumnCol_1 = OptionSource.OvervColumnCol_1
        OptionTarget.OvervColumnCol_2 = OptionSource.OvervColumnCol_2
        OptionTarget.OvervColumnCol_3 = OptionSource.OvervColumnCol_3
        OptionTarget.OvervColumnCol_4 = OptionSource.OvervColumnCol_4

        'Income/expenses
        OptionTarget.ExpShowValues = OptionSource.ExpShowValues
        OptionTarget.ExpShadow = OptionSource.ExpShadow
        OptionTarget.ExpBackgroundCol = OptionSource.ExpBackgroundCol
        OptionTarget.ExpChartType = OptionSource.ExpChartType
        ' ReDim without Preserve discards the target's old colors before the copy.
        ReDim OptionTarget.ExpDistrColors(UBound(OptionSource.ExpDistrColors))
        For iDistrCol = 0 To UBound(OptionSource.ExpDistrColors)
            OptionTarget.ExpDistrColors(iDistrCol) = OptionSource.ExpDistrColors(iDistrCol)
        Next

        'Development
        OptionTarget.DevBackgroundCol = OptionSource.DevBackgroundCol
        ' The development colors are copied in the same way, independent of the income/expense
        ' array's length.
        ReDim OptionTarget.DevDistrColors(UBound(OptionSource.DevDistrColors))
        For iDistrCol = 0 To UBound(OptionSource.DevDistrColors)
            OptionTarget.DevDistrColors(iDistrCol) = OptionSource.DevDistrColors(iDistrCol)
        Next
        OptionTarget.DevGridLines = OptionSource.DevGridLines
    End Sub

    ''' <summary>
    ''' Rebuilds the category grid. A new five-column table is made: an empty color column followed
    ''' by the income, fixed expense, variable expense and all-expense names from FormEvaluation.
    ''' There is one row per index up to the largest upper bound among the four name arrays, and
    ''' shorter or missing arrays give empty cells. Column 0 is colored with the entries of
    ''' CategColors, starting again at index 0 after the last one. Example: 12 rows and 10 colors
    ''' give rows 10 and 11 colors 0 and 1.
    ''' </summary>
    Private Sub Show_CategColors(ByRef TableCategColors As DataTable, ByRef CategColorGridView As DataGridView, CategColors() As Color)
        'Purpose: Show color scheme of categories

        'local declaration
        Dim idxRow As Integer
        Dim iDistrCol As Integer
        Dim iMaxNumCateg As Integer
        Dim rowCateg As DataRow

        'initialize local variables
        iMaxNumCateg = -1
        rowCateg = Nothing

        'set up table of categories; the colors are shown in the first column of the grid
        TableCategColors = New DataTable

        Select Case MainOptions.Language
            Case "Deutsch"
                ' Column captions are localised here because the grid uses them as header texts.
                TableCategColors.Columns.Add(" ")
                TableCategColors.Columns.Add("Einnahmen")
                TableCategColors.Columns.Add("Fixe Ausg.")
                TableCategColors.Columns.Add("Var. Ausg.")
                TableCategColors.Columns.Add("Alle Ausg.")

            Case "English"
                TableCategColors.Columns.Add(" ")
                TableCategColors.Columns.Add("Income")
                TableCategColors.Columns.Add("Fix Exp.")
                TableCategColors.Columns.Add("Var. Exp.")
                TableCategColors.Columns.Add("All Exp.")

            Case Else
                TableCategColors.Columns.Add(" ")
                TableCategColors.Columns.Add("Income")
                TableCategColors.Columns.Add("Fix Exp.")
                TableCategColors.Columns.Add("Var. Exp.")
                TableCategColors.Columns.Add("All Exp.")

        End Select

        'determine the maximum number of categories
        If Not IsNothing(FormEvaluation.Sum_NameInc) Then iMaxNumCateg = UBound(FormEvaluation.Sum_NameInc)
        If Not IsNothing(FormEvaluation.Sum_NameExpFix) Then iMaxNumCateg = Math.Max(iMaxNumCateg, UBound(FormEvaluation.Sum_NameExpFix))
        If Not IsNothing(FormEvaluation.Sum_NameExpVar) Then iMaxNumCateg = Math.Max(iMaxNumCateg, UBound(FormEvaluation.Sum_NameExpVar))
        If Not IsNothing(FormEvaluation.Sum_NameExpAll) Then iMaxNumCateg = Math.Max(iMaxNumCateg, UBound(FormEvaluation.Sum_NameExpAll))

        If Not IsNothing(TableCategColors) And iMaxNumCateg > -1 Then
            'fill one row per category
            For idxRow = 0 To iMaxNumCateg
                rowCateg = TableCategColors.NewRow()
                ' The color column holds no text; only the cell's back color carries information.
                rowCateg(0) = ""
                'show category names
                If Not IsNothing(FormEvaluation.Sum_NameInc) Then
                    ' Rows beyond the end of this array get an empty string, so each row has a
                    ' value in every column.
                    If idxRow <= UBound(FormEvaluation.Sum_NameInc) Then
                        rowCateg(1) = FormEvaluation.Sum_NameInc(idxRow)
                    Else
                        rowCateg(1) = ""
                    End If
                Else
                    rowCateg(1) = ""
                End If
                If Not IsNothing(FormEvaluation.Sum_NameExpFix) Then
                    If idxRow <= UBound(FormEvaluation.Sum_NameExpFix) Then
                        rowCateg(2) = FormEvaluation.Sum_NameExpFix(idxRow)
                    Else
                        rowCateg(2) = ""
                    End If
                Else
                    rowCateg(2) = ""
                End If
                If Not IsNothing(FormEvaluation.Sum_NameExpVar) Then
                    If idxRow <= UBound(FormEvaluation.Sum_NameExpVar) Then
                        rowCateg(3) = FormEvaluation.Sum_NameExpVar(idxRow)
                    Else
                        rowCateg(3) = ""
                    End If
                Else
                    rowCateg(3) = ""
                End If
                If Not IsNothing(FormEvaluation.Sum_NameExpAll) Then
                    If idxRow <= UBound(FormEvaluation.Sum_NameExpAll) Then
                        rowCateg(4) = FormEvaluation.Sum_NameExpAll(idxRow)
                    Else
                        rowCateg(4) = ""
                    End If
                Else
                    rowCateg(4) = ""
                End If

                TableCategColors.Rows.Add(rowCateg)
            Next

            'show colors of categories in table
            If TableCategColors.Columns.Count > 0 Then
                ' Binding regenerates the grid columns from the table, so the widths, sort modes
                ' and colors below must be applied again after every bind.
                CategColorGridView.DataSource = TableCategColors
                'adjust width of columns
                CategColorGridView.Columns(0).Width = 35
                CategColorGridView.Columns(1).Width = 65
                CategColorGridView.Columns(2).Width = 65
                CategColorGridView.Columns(3).Width = 65
                CategColorGridView.Columns(4).Width = 65
                'disable sort mode
                CategColorGridView.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                CategColorGridView.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                CategColorGridView.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
                CategColorGridView.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
                CategColorGridView.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
                'color the first column
                iDistrCol = 0
                For idxRow = 0 To CategColorGridView.RowCount - 1
                    ' iDistrCol runs 0..UBound(CategColors) and then wraps to 0, so row r gets
                    ' color r mod the array length.
                    CategColorGridView.Item(0, idxRow).Style.BackColor = CategColors(iDistrCol)
                    If iDistrCol < UBound(CategColors) Then
                        iDistrCol += 1
                    Else
                        iDistrCol = 0
                    End If
                Next
                'clear selection
                If (CategColorGridView.RowCount > 0) Then
                    ' Rows are deselected so that ChangeColor, which acts on the first selected
                    ' row, does nothing until the user picks a row.
                    For idxRow = 0 To CategColorGridView.RowCount - 1
                        CategColorGridView.Rows(idxRow).Selected = False
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the first selected row and computes its color index the way Show_CategColors assigns
    ''' colors: one step per row, wrapping to 0 after UBound(ShowColors). The dialog opens with that
    ''' color, the result is stored in ShowColors, which is passed by reference, and the grid is
    ''' rebuilt. Example: with ten colors, selecting row 12 gives idxCol 2. If no row is selected,
    ''' nothing changes.
    ''' </summary>
    Private Sub ChangeColor(ByRef GridView As DataGridView, ByRef ShowColors() As Color, ByRef TempTableColors As DataTable)
        'Purpose: Allow to change color of category currently selected in DatagridView
        'Algorithm: The color dialog opens with the color of the selected category; the chosen color is updated in the color array and the datagridview

        'local declaration
        Dim idxCol As Integer
        Dim idxRow As Integer
        Dim GridViewRow As Integer

        'initialize local variable
        idxCol = 0
        idxRow = 0
        GridViewRow = -1

        'find selected category
        If GridView.RowCount > 0 Then
            For idxRow = 0 To GridView.RowCount - 1
                If GridView.Rows(idxRow).Selected Then
                    'select and change color
                    cldEvalOptions.Color = ShowColors(idxCol)
                    cldEvalOptions.ShowDialog()
                    'update color in respective color array, table and GridView
                    ShowColors(idxCol) = cldEvalOptions.Color
                    ' The rebuild rebinds the grid and clears its selection, which is why the row
                    ' is marked again below.
                    Show_CategColors(TempTableColors, GridView, ShowColors)
                    'remember last selected row
                    GridViewRow = idxRow
                    'exit current loop
                    Exit For
                Else
                    ' Same wrap as in Show_CategColors, so the index found always matches the
                    ' color shown in that row.
                    If idxCol < UBound(ShowColors) Then
                        idxCol += 1
                    Else
                        idxCol = 0
                    End If
                End If
            Next

            'keep last investigated row selected
            If GridViewRow > -1 And GridViewRow <= GridView.RowCount - 1 Then
                ' Making a name cell in that row current marks the row again, so a further click
                ' or double-click edits the same category.
                GridView.CurrentCell = GridView.Item(1, GridViewRow)
            End If
        End If
    End Sub

End Class
