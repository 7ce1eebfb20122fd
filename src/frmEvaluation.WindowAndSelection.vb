' Runs the evaluation window: on load it copies the date range from FormMain, disables the main
' form's three evaluation buttons, restores the radio buttons from GraphicOptions, picks TableName
' from the main tab index, lays out the controls, runs the evaluation named by EvalName and then
' refreshes the data, legend, saved show items, chart and status bar. Radio buttons, resizing and
' grid clicks all end by hiding lblShowValue and calling Draw_Chart. FormClosed writes the radio
' choices back to GraphicOptions, re-enables the main buttons and clears the global FormEvaluation
' reference.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Names the table the distribution chart works on; it is set on load from the main tab and
    ''' replaced by each distribution radio handler.
    ''' </summary>
    Property TableName As String

    Private Sub frmEvaluation_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only the last line of Load restores the cursor, so an exception in between leaves the
        ' wait cursor showing.
        Me.Cursor = Cursors.WaitCursor

        'set reference to this form
        FormEvaluation = Me

        'set form variables
        RemoteAccess = False
        RePaint = True

        'synchronize start & end date
        StartDate = FormMain.MainStartDate
        EndDate = FormMain.MainEndDate

        'set which buttons to enable
        FormMain.btnOverView.Enabled = False
        FormMain.btnExpenses.Enabled = False
        FormMain.btnDevelopment.Enabled = False

        'set DataGridView properties for showing categorys in distribution chart
        dgvDistribution.BorderStyle = BorderStyle.None

        'set show combobox items according to mainform
        cmbShow.Text = FormMain.cmbShow.Text

        'set basic properties for evaluation
        Basic_Settings_Evaluation()

        'set radiobutton overview
        If GraphicOptions.OvervTotal Then
            ' Setting Checked here can raise the CheckedChanged handlers below, which already call
            ' Draw_Chart before Resize has sized picEval.
            rdbOvervTotal.Checked = True
            rdbOvervMonthly.Checked = False
        Else
            rdbOvervTotal.Checked = False
            rdbOvervMonthly.Checked = True
        End If

        'set location of distribution radiobutton group
        grpDistr.Top = picEval.Top

        'set radiobutton distribution
        If FormMain.tabTableMain.SelectedIndex = 0 Then
            rdbDistrIncome.Checked = True
            TableName = "tabIncome"
        ElseIf FormMain.tabTableMain.SelectedIndex = 1 Then
            If GraphicOptions.DistrExpAll Then
                rdbDistrExpAll.Checked = True
                TableName = "tabExpAll"
            Else
                rdbDistrExpFix.Checked = True
                TableName = "tabExpFix"
            End If
        ElseIf FormMain.tabTableMain.SelectedIndex = 2 Then
            If GraphicOptions.DistrExpAll Then
                rdbDistrExpAll.Checked = True
                TableName = "tabExpAll"
            Else
                rdbDistrExpVar.Checked = True
                TableName = "tabExpVar"
            End If
        Else
            rdbDistrIncome.Checked = True
        End If

        'make label invisible
        lblShowValue.Text = ""
        lblShowValue.Visible = False

        'set the boundaries of the controls
        Call frmEvaluation_Resize(sender, e)

        'call the desired evaluation
        If EvalName = "Overview" Then
            Call btnOverview_Click(sender, e)
        ElseIf EvalName = "Expenses" Then
            Call btnExpenses_Click(sender, e)
        ElseIf EvalName = "Development" Then
            Call btnDevelopment_Click(sender, e)
        End If

        'update evaluation data
        Call Update_EvalData()

        'update distribution grid with items for show combobox
        Call ShowLegendEvaluation()

        'save development items of show combobox
        Call Save_DevelopmentShowItems()

        'draw evaluation chart
        Call Draw_Chart()

        'update statusbar
        Call Update_StatusBar()

        'set version for SaveLoad
        SetFullVersion_Eval()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub frmEvaluation_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed


        'save evaluation options
        GraphicOptions.OvervTotal = rdbOvervTotal.Checked
        If rdbDistrExpAll.Checked Then
            GraphicOptions.DistrExpAll = True
        Else
            GraphicOptions.DistrExpAll = False
        End If

        'set which buttons to enable
        FormMain.btnOverView.Enabled = True
        FormMain.btnExpenses.Enabled = True
        FormMain.btnDevelopment.Enabled = True

        'delete reference to this form
        FormEvaluation = Nothing

    End Sub

    Private Sub frmEvaluation_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Margins in pixels. The top row is laid out right to left: help at the right edge, then
        ' options, print and the show combo each 15 px further left, and the label 12 px left of
        ' the combo. Example: client width 800 and help width 75 give btnHelp.Left 713.
        Dim BottomMargin As Single = 12
        Dim RightMargin As Single = 12

        'sets locations of the controls
        btnHelp.Left = ClientSize.Width - RightMargin - btnHelp.Width
        btnOptions.Left = btnHelp.Left - 15 - btnOptions.Width
        btnPrint.Left = btnOptions.Left - 15 - btnPrint.Width
        cmbShow.Left = btnPrint.Left - 15 - cmbShow.Width
        lblShow.Left = cmbShow.Left - RightMargin - lblShow.Width

        'set size of picEval
        picEval.Width = ClientSize.Width - picEval.Left - RightMargin
        ' picEval fills the area down to 12 px above the status bar.
        picEval.Height = ClientSize.Height - picEval.Top - stsStatus.Height - BottomMargin

        'set location of dgvDistribution
        dgvDistribution.Top = grpDistr.Bottom + 20
        dgvDistribution.Height = picEval.Bottom - dgvDistribution.Top

        'make label invisible
        lblShowValue.Text = ""
        lblShowValue.Visible = False

        'draw evaluation chart
        Call Draw_Chart()

    End Sub

    Private Sub frmEvaluation_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

        ' Only flags a repaint; nothing is redrawn here.
        RePaint = True

    End Sub

    ''' <summary>
    ''' Any of the three overview value labels changing text recomputes the profit.
    ''' </summary>
    Private Sub lblOvervIncValue_TextChanged(sender As Object, e As EventArgs) Handles lblOvervIncValue.TextChanged

        Call Update_Profit()

    End Sub

    Private Sub lblOvervExpFixValue_TextChanged(sender As Object, e As EventArgs) Handles lblOvervExpFixValue.TextChanged

        Call Update_Profit()

    End Sub

    Private Sub lblOvervExpVarValue_TextChanged(sender As Object, e As EventArgs) Handles lblOvervExpVarValue.TextChanged

        Call Update_Profit()

    End Sub

    ''' <summary>
    ''' Switching the overview option raises this handler and the monthly one, so the chart and
    ''' status bar are redrawn for each.
    ''' </summary>
    Private Sub rdbOvervTotal_CheckedChanged(sender As Object, e As EventArgs) Handles rdbOvervTotal.CheckedChanged

        lblShowValue.Text = ""
        lblShowValue.Visible = False

        Call Draw_Chart()

        Call Update_StatusBar()

    End Sub

    Private Sub rdbOvervMonthly_CheckedChanged(sender As Object, e As EventArgs) Handles rdbOvervMonthly.CheckedChanged

        lblShowValue.Text = ""
        lblShowValue.Visible = False

        Call Draw_Chart()

        Call Update_StatusBar()

    End Sub

    ''' <summary>
    ''' The legend and show items are rebuilt before TableName is assigned, and Draw_Chart runs
    ''' last. The handler also runs when this button is unchecked.
    ''' </summary>
    Private Sub rdbDistrIncome_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDistrIncome.CheckedChanged

        Call ShowLegendEvaluation()

        Call Save_DevelopmentShowItems()

        TableName = "tabIncome"
        lblShowValue.Text = ""
        lblShowValue.Visible = False
        Call Draw_Chart()

    End Sub

    Private Sub rdbDistrExpFix_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDistrExpFix.CheckedChanged

        Call ShowLegendEvaluation()

        Call Save_DevelopmentShowItems()
        TableName = "tabExpFix"
        lblShowValue.Text = ""
        lblShowValue.Visible = False
        Call Draw_Chart()

    End Sub

    Private Sub rdbDistrExpVar_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDistrExpVar.CheckedChanged

        Call ShowLegendEvaluation()

        Call Save_DevelopmentShowItems()

        TableName = "tabExpVar"
        lblShowValue.Text = ""
        lblShowValue.Visible = False
        Call Draw_Chart()

    End Sub

    Private Sub rdbDistrExpAll_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDistrExpAll.CheckedChanged

        Call ShowLegendEvaluation()

        Call Save_DevelopmentShowItems()

        TableName = "tabExpAll"
        lblShowValue.Text = ""
        lblShowValue.Visible = False
        Call Draw_Chart()

    End Sub

    ''' <summary>
    ''' Even-indexed rows are never left selected: the first selected even row is deselected and the
    ''' context menu removed. A selected odd row attaches cmnLegend. Example: clicking row 2 clears
    ''' it, while row 3 gets the menu. An empty grid has no menu. Deselecting inside this handler
    ''' can raise SelectionChanged again.
    ''' </summary>
    Private Sub dgvDistribution_SelectionChanged(sender As Object, e As EventArgs) Handles dgvDistribution.SelectionChanged


        If dgvDistribution.RowCount > 0 Then
            Dim i As Integer
            For i = 0 To dgvDistribution.Rows.Count - 1
                If dgvDistribution.Rows(i).Selected Then
                    If i Mod 2 = 0 Then
                        dgvDistribution.Rows(i).Selected = False
                        dgvDistribution.ContextMenuStrip = Nothing
                        Exit For
                    Else
                        dgvDistribution.ContextMenuStrip = cmnLegend
                    End If
                End If
            Next
        Else
            dgvDistribution.ContextMenuStrip = Nothing
        End If

    End Sub

    Private Sub dgvDistribution_DoubleClick(sender As Object, e As MouseEventArgs) Handles dgvDistribution.DoubleClick

        ' The click X is compared with the width of column 1, not column 0. Example: with column 1
        ' 30 px wide, X 20 changes the colour and X 40 shows subcategories.
        If e.X <= dgvDistribution.Columns(1).Width Then
            Call cmnChangeColor_Click(sender, e)
        Else
            Call cmnShowSubCateg_Click(sender, e)
        End If

    End Sub

    Private Sub dgvDistribution_MouseUp(sender As Object, e As MouseEventArgs) Handles dgvDistribution.MouseUp

        Dim intIndex As Integer = 0

        ' Only the development evaluation reacts to mouse-up here.
        If EvalName = "Development" Then


            ' Moving the current cell to a neighbouring row and back re-sets it on the same row:
            ' row 0 uses row 1, and other rows use the row above. With one row, nothing is moved.
            If dgvDistribution.Rows.Count > 1 Then
                intIndex = dgvDistribution.CurrentCell.RowIndex

                If intIndex = 0 Then
                    dgvDistribution.CurrentCell = dgvDistribution(0, intIndex + 1)
                    dgvDistribution.CurrentCell = dgvDistribution(0, intIndex)
                Else
                    dgvDistribution.CurrentCell = dgvDistribution(0, intIndex - 1)
                    dgvDistribution.CurrentCell = dgvDistribution(0, intIndex)
                End If
            End If


            'make label invisible
            lblShowValue.Text = ""
            lblShowValue.Visible = False

            ' Saves the show items before the chart is redrawn from them.
            Call Save_DevelopmentShowItems()

            Call Draw_Chart()


        End If

    End Sub

End Class
