Imports System.Reflection

''' <summary>
''' The evaluation window (overview, distribution, development), its options dialog and the
''' sub-category window, on entries made in the main window's tables for September to December
''' 2026, and the data rules the charts are drawn from.
''' </summary>
Public Class EvaluationTests

    ''' <summary>Lets the forms paint and run their queued events.</summary>
    Private Shared Sub Pump(Optional Milliseconds As Integer = 300)
        ' Waits by elapsed time rather than by a number of loops, so the forms get the same span
        ' on a fast or a slow machine. DoEvents handles the queued paints and events, and the 10
        ' ms sleep keeps the loop from spinning without pause.
        Dim Start As Integer = Environment.TickCount
        While Environment.TickCount - Start < Milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Four months of one salary, two fixed and four variable entries; Groceries has two sub
    ''' categories. December: income 2120, fixed 872, variable 598.
    ''' </summary>
    Private Shared Sub Seed()
        ' Each month uses seven ids, Id to Id + 6, and then moves Id on by seven, so the 28 rows
        ' get ids 100 to 127 with none repeated.
        Dim Id As Long = 100
        For Month As Integer = 9 To 12
            ' Amounts grow with the month number. September's income is 2000 + 9 × 10 = 2090, and
            ' the four months together give 2090 + 2100 + 2110 + 2120 = 8420, the figure the
            ' yearly overview expects.
            TableIncome.Rows.Add(Id, "Salary", "Job", "", New Date(2026, Month, 1), 2000 + Month * 10, "USD")
            TableExpFix.Rows.Add(Id + 1, "Rent", "Flat", "", New Date(2026, Month, 3), 800, "USD")
            ' Insurance is 60 + Month, so December has 72 and the four months have 69 + 70 + 71 +
            ' 72 = 282. Rent is 800 each month, 3200 in all.
            TableExpFix.Rows.Add(Id + 2, "Insurance", "Car", "", New Date(2026, Month, 5), 60 + Month, "USD")
            ' Groceries is two rows, Market and Bakery, so in December it totals 300 + 12 × 5 =
            ' 360 plus 50, which is 410. Household Items comes to 100 + 36 = 136 and Misc to 52.
            ' These are the legend amounts the distribution and sub-category checks read.
            TableExpVar.Rows.Add(Id + 3, "Groceries", "Market", "", New Date(2026, Month, 7), 300 + Month * 5, "USD")
            TableExpVar.Rows.Add(Id + 4, "Groceries", "Bakery", "", New Date(2026, Month, 8), 50, "USD")
            TableExpVar.Rows.Add(Id + 5, "Household Items", "Tools", "", New Date(2026, Month, 9), 100 + Month * 3, "USD")
            TableExpVar.Rows.Add(Id + 6, "Misc", "Cinema", "", New Date(2026, Month, 11), 40 + Month, "USD")
            Id += 7
        Next
    End Sub

    ''' <summary>
    ''' Starts the main window on a fresh home with the entries, shows December 2026 and opens the
    ''' evaluation through the main window's button (Overview, Expenses or Development).
    ''' </summary>
    Private Shared Function OpenEvaluation(ByRef Main As frmMain, ButtonName As String, Optional FullVersion As Boolean = True, Optional TableTab As Integer = 2) As frmEvaluation
        ' The steps run in this order: fresh home, start of the main window, full-version flag,
        ' seeded rows, then date and tabs. FullVersion is set after the start, and Finish sets it
        ' back to False.
        TestHome.Fresh()
        Main = TestHome.StartMain()
        MainOptions.FullVersion = FullVersion
        Seed()
        Main.dtpDate.Value = New Date(2026, 12, 14)
        ' TableTab selects the main window's table tab before the evaluation opens. The expense
        ' tests keep the default of 2 and then expect the variable-expenses group to be the
        ' checked one.
        Main.tabTableMain.SelectedIndex = TableTab
        Main.tabMenuMain.SelectedTab = Main.tabMenuEval
        Pump()
        ' Find with True searches nested containers such as tab pages, and taking item 0 throws
        ' when no control has that name. The longer pump gives the new window time to show and
        ' paint.
        DirectCast(Main.Controls.Find(ButtonName, True)(0), Button).PerformClick()
        Pump(600)
        ' The button stores the opened window in the shared FormEvaluation. Moving it to the
        ' screen's top-left corner matters because Capture copies pixels from the screen, and a
        ' window lying partly outside the screen would give wrong colours.
        FormEvaluation.Location = Point.Empty
        Return FormEvaluation
    End Function

    ''' <summary>The picture box as it stands on the screen, where Draw_Chart paints it.</summary>
    Private Shared Function Capture(Pic As PictureBox) As Bitmap
        ' Pumps first so that pending paints have reached the screen. What gets copied is whatever
        ' is visible at the picture box's place, including anything lying over it.
        Pump(400)
        Dim Shot As New Bitmap(Pic.Width, Pic.Height)
        Using g As Graphics = Graphics.FromImage(Shot)
            ' PointToScreen turns the box's top-left client point into screen coordinates, and the
            ' copied area has the box's size. Bitmap coordinates therefore match the client
            ' coordinates that GetValue_FromPosition and the mouse handlers take.
            g.CopyFromScreen(Pic.PointToScreen(Point.Empty), Point.Empty, Pic.Size)
        End Using
        Return Shot
    End Function

    ''' <summary>Number of pixels (on a grid of every third one) that have the colour Wanted.</summary>
    Private Shared Function Pixels(Shot As Bitmap, Wanted As Color) As Integer
        ' Sampling every third column and row reads about one ninth of the pixels, so the counts
        ' serve only as thresholds such as > 50, never as areas.
        Dim Count As Integer = 0
        For x As Integer = 0 To Shot.Width - 1 Step 3
            For y As Integer = 0 To Shot.Height - 1 Step 3
                ' Colours are compared by ToArgb because Color equality also compares names. A
                ' named colour such as Navy would not equal the same value read back from a
                ' bitmap.
                If Shot.GetPixel(x, y).ToArgb() = Wanted.ToArgb() Then Count += 1
            Next
        Next
        Return Count
    End Function

    ''' <summary>First pixel of colour Wanted at which the chart's own hit test reads Value.</summary>
    Private Shared Function Hit(Eval As frmEvaluation, Shot As Bitmap, Wanted As Color, Value As String) As Point
        ' Scans every pixel, column by column, so the point returned is the leftmost and then
        ' topmost one that matches. The colour test runs first, and only matching pixels go
        ' through the form's hit test.
        For x As Integer = 0 To Shot.Width - 1
            For y As Integer = 0 To Shot.Height - 1
                If Shot.GetPixel(x, y).ToArgb() = Wanted.ToArgb() AndAlso Eval.GetValue_FromPosition(New Point(x, y), Eval.picEval, "") = Value Then Return New Point(x, y)
            Next
        Next
        ' Throwing Xunit's own exception fails the calling test with the value and colour in its
        ' message.
        Throw New Xunit.Sdk.XunitException(Value & " not under colour " & Wanted.ToString())
    End Function

    ''' <summary>Inner pixel of an area of colour Wanted, searched in rows from the chart's middle down.</summary>
    Private Shared Function Find(Shot As Bitmap, Wanted As Color) As Point
        ' Rows above the middle of the bitmap are never searched, and both loops step by four. A
        ' pixel counts only when the pixel 6 right and 6 down has the same colour, which passes
        ' over thin lines and edges. The point returned, 3 in from each direction, lies between
        ' those two pixels.
        For y As Integer = Shot.Height \ 2 To Shot.Height - 1 Step 4
            For x As Integer = 0 To Shot.Width - 1 Step 4
                If Shot.GetPixel(x, y).ToArgb() = Wanted.ToArgb() AndAlso Shot.GetPixel(x + 6, y + 6).ToArgb() = Wanted.ToArgb() Then Return New Point(x + 3, y + 3)
            Next
        Next
        Throw New Xunit.Sdk.XunitException("colour not drawn: " & Wanted.ToString())
    End Function

    ''' <summary>
    ''' Calls the form's private handler directly with no sender and a single left click at At, so
    ''' no real mouse input or window focus is needed.
    ''' </summary>
    Private Shared Sub Mouse(Form As Object, Handler As String, At As Point)
        TestHome.CallPrivate(Form, Handler, Nothing, New MouseEventArgs(MouseButtons.Left, 1, At.X, At.Y, 0))
    End Sub

    ''' <summary>
    ''' The legend grid holds one entry on every second row, starting with row 1, with the name in
    ''' column 2 and the amount in column 3. The tests therefore select rows 3 or 5 for the second
    ''' or third entry, and a grid of five entries has RowCount \ 2 = 5.
    ''' </summary>
    Private Shared Function LegendNames(Grid As DataGridView) As String
        Dim Names As New List(Of String)
        For Row As Integer = 1 To Grid.RowCount - 1 Step 2
            Names.Add(Grid.Item(2, Row).Value & "=" & Grid.Item(3, Row).Value)
        Next
        Return String.Join(", ", Names)
    End Function

    ''' <summary>
    ''' Closes the evaluation window before the main window. It then sets FullVersion back to False
    ''' and puts the value held in Saved into GraphicOptions. The short pump lets the closes be
    ''' processed.
    ''' </summary>
    Private Shared Sub Finish(Main As frmMain, Saved As GraphicOpt)
        If FormEvaluation IsNot Nothing Then FormEvaluation.Close()
        Main.Close()
        MainOptions.FullVersion = False
        GraphicOptions = Saved
        Pump(100)
    End Sub

    <Fact>
    Public Sub Overview_ShowsTotals_AndTheMonthlyChartForALongerPeriod()
        Dim Main As frmMain = Nothing
        Dim Saved As GraphicOpt = GraphicOptions
        ' FullVersion is False here, and the overview still opens. The ad test below shows that
        ' distribution and development do not open without it.
        Dim Eval As frmEvaluation = OpenEvaluation(Main, "btnOverView", False)
        Try
            Assert.Equal("Overview", Eval.EvalName)
            ' The profit is income minus both kinds of expenses: 2120 − 872 − 598 = 650.
            Assert.Equal({"2120.00", "872.00", "598.00", "650.00"}, {Eval.lblOvervIncValue.Text, Eval.lblOvervExpFixValue.Text, Eval.lblOvervExpVarValue.Text, Eval.lblOvervProfitValue.Text})
            ' For a period of one month the monthly option is disabled.
            Assert.False(Eval.rdbOvervMonthly.Enabled)
            Dim Total As Bitmap = Capture(Eval.picEval)
            ' Each of the four overview colours must cover more than 50 sampled pixels, so every
            ' column of the single-period chart is drawn.
            For Each Column As Color In {GraphicOptions.OvervColumnCol_1, GraphicOptions.OvervColumnCol_2, GraphicOptions.OvervColumnCol_3, GraphicOptions.OvervColumnCol_4}
                Assert.True(Pixels(Total, Column) > 50, Column.ToString())
            Next

            ' The evaluation's own period list: the whole year, drawn month by month.
            Eval.cmbShow.SelectedIndex = 3
            ' Index 3 of the evaluation's period list covers the year. Only September to December
            ' have entries, so income is 2090 + 2100 + 2110 + 2120 = 8420.
            Assert.Equal("8420.00", Eval.lblOvervIncValue.Text)
            ' The evaluation's period change also moved the main window's start to 1 January,
            ' because linking graph and table is on by default. The options test shows the
            ' opposite once the link is turned off.
            Assert.Equal(New Date(2026, 1, 1), FormMain.MainStartDate)
            Eval.rdbOvervMonthly.Checked = True
            Dim Monthly As Bitmap = Capture(Eval.picEval)
            ' Drawn month by month, the chart has no pixel in the fourth overview colour.
            Assert.Equal(0, Pixels(Monthly, GraphicOptions.OvervColumnCol_4))
            Dim Income As Point = Find(Monthly, GraphicOptions.OvervColumnCol_1)
            ' The first income column found reads 2090, September's income and the earliest month
            ' with entries.
            Assert.Equal("2090.00 USD", Eval.GetValue_FromPosition(Income, Eval.picEval, ""))
            Mouse(Eval, "picEval_MouseClick", Income)
            Assert.True(Eval.lblShowValue.Visible)
            Assert.Equal("2090.00 USD", Eval.lblShowValue.Text)
            ' Without values in the overview options a click reads out nothing.
            GraphicOptions.OvervShowValues = False
            ' With OvervShowValues off, a click on the second colour's column leaves the label's
            ' earlier text unchanged.
            Mouse(Eval, "picEval_MouseClick", Find(Monthly, GraphicOptions.OvervColumnCol_2))
            Assert.Equal("2090.00 USD", Eval.lblShowValue.Text)
        Finally
            Finish(Main, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub Distribution_DrawsPieAndColumns_WithLegend_ForEveryGroup()
        Dim Main As frmMain = Nothing
        Dim Saved As GraphicOpt = GraphicOptions
        Dim Eval As frmEvaluation = OpenEvaluation(Main, "btnExpenses")
        Try
            Assert.Equal("Expenses", Eval.EvalName)
            Assert.True(Eval.rdbDistrExpVar.Checked)
            ' December's variable expenses, with one legend entry per category and its amount.
            Assert.Equal("Groceries=410.00 USD, Household Items=136.00 USD, Misc=52.00 USD", LegendNames(Eval.dgvDistribution))
            ' The share column reads 410 / 598 = 0.6856, shown with one decimal as 68.6 %.
            Assert.Equal("68.6 %", Eval.dgvDistribution.Item(4, 1).Value)
            Dim Pie As Bitmap = Capture(Eval.picEval)
            ' Three categories take colours 0 to 2, so colour 3 appears nowhere in the pie.
            Assert.True(Pixels(Pie, GraphicOptions.ExpDistrColors(2)) > 50)
            Assert.Equal(0, Pixels(Pie, GraphicOptions.ExpDistrColors(3)))
            ' The click read-out follows the distribution's own "show values", not the overview's.
            GraphicOptions.OvervShowValues = False
            ' OvervShowValues is off, yet the click still shows the amount. The second category's
            ' slice is found under colour 1.
            Mouse(Eval, "picEval_MouseClick", Hit(Eval, Pie, GraphicOptions.ExpDistrColors(1), "Household Items 136.00 USD"))
            Assert.Equal("Household Items 136.00 USD", Eval.lblShowValue.Text)
            Assert.True(Eval.lblShowValue.Visible)

            Eval.rdbDistrIncome.Checked = True
            ' Income has a single category, Salary, at 2000 + 12 × 10. Fixed expenses are Rent at
            ' 800 and Insurance at 60 + 12 = 72.
            Assert.Equal("Salary=2120.00 USD", LegendNames(Eval.dgvDistribution))
            Eval.rdbDistrExpFix.Checked = True
            Assert.Equal("Rent=800.00 USD, Insurance=72.00 USD", LegendNames(Eval.dgvDistribution))
            Eval.rdbDistrExpAll.Checked = True
            ' All expenses join fixed and variable categories: Rent, Insurance, Groceries,
            ' Household Items and Misc. That makes five entries of two rows each.
            Assert.Equal(5, Eval.dgvDistribution.RowCount \ 2)

            ' The main window's period, linked to the charts, redraws them for the whole year.
            Main.cmbShow.SelectedIndex = 3
            ' Changing the main window's period moved the evaluation's start to 1 January through
            ' the default link.
            Assert.Equal(New Date(2026, 1, 1), Eval.StartDate)
            ' ExpChartType False selects the column chart, the same value the options dialog's
            ' column-chart choice produces. The legend and chart are then rebuilt by calling the
            ' two drawing methods directly.
            GraphicOptions.ExpChartType = False
            Eval.ShowLegendEvaluation()
            Eval.Draw_Chart()
            Dim Columns As Bitmap = Capture(Eval.picEval)
            ' Over the year, Rent sums to 4 × 800 = 3200 and Insurance to 69 + 70 + 71 + 72 = 282.
            Assert.Equal("Rent 3200.00 USD", Eval.GetValue_FromPosition(Find(Columns, GraphicOptions.ExpDistrColors(0)), Eval.picEval, ""))
            Assert.Equal("Insurance 282.00 USD", Eval.GetValue_FromPosition(Find(Columns, GraphicOptions.ExpDistrColors(3)), Eval.picEval, ""))
        Finally
            Finish(Main, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub DoubleClick_OnASlice_OpensItsSubCategories_ElsewhereTheOptions()
        Dim Main As frmMain = Nothing
        Dim Saved As GraphicOpt = GraphicOptions
        Dim Eval As frmEvaluation = OpenEvaluation(Main, "btnExpenses")
        Try
            ' The Groceries slice, in colour 0, is located through the chart's own hit test, so
            ' the double click lands on it.
            Dim Groceries As Point = Hit(Eval, Capture(Eval.picEval), GraphicOptions.ExpDistrColors(0), "Groceries 410.00 USD")
            Dim Opened As String = ""
            ' The double click opens the sub-category window. The callback inspects the window
            ' while it is shown and closes it at the end.
            TestHome.OnDialog(Sub(f)
                                  Dim SubCateg As frmEvalSubCateg = DirectCast(f, frmEvalSubCateg)
                                  SubCateg.Location = Point.Empty
                                  ' Builds one string from the window's name, legend and total, so
                                  ' the single Matches check below covers them all: Market is 300
                                  ' + 60 = 360 and Bakery is 50.
                                  Opened = SubCateg.CategName & ": " & LegendNames(SubCateg.dgvLegend) & " / " & SubCateg.lblTotal.Text
                                  Dim Shot As Bitmap = Capture(SubCateg.picEvalSubCateg)
                                  ' Uses And, not AndAlso, so both counts are taken. The Boolean
                                  ' result is appended as True or False.
                                  Opened &= " / " & (Pixels(Shot, GraphicOptions.ExpDistrColors(0)) > 50 And Pixels(Shot, GraphicOptions.ExpDistrColors(1)) > 10)
                                  ' Its own legend changes a colour.
                                  SubCateg.dgvLegend.Rows(3).Selected = True
                                  ' Row 3 is the second legend entry, Bakery. The colour dialog is
                                  ' answered by setting Navy on the window's colour picker and
                                  ' closing the dialog.
                                  TestHome.OnDialog(Sub(d)
                                                        SubCateg.cdlEvalSubCateg.Color = Color.Navy
                                                        d.Close()
                                                    End Sub)
                                  SubCateg.cmnChangeColor.PerformClick()
                                  ' The redrawn sub-category chart must then show Navy.
                                  Opened &= " / " & (Pixels(Capture(SubCateg.picEvalSubCateg), Color.Navy) > 10)
                                  f.Close()
                              End Sub)
            Mouse(Eval, "picEval_DoubleClick", Groceries)
            Assert.Matches("^Groceries: Market=360.00 USD, Bakery=50.00 USD / .*410.00.* / True / True$", Opened)
            ' The sub-category window's colour change lands in the shared ExpDistrColors at index
            ' 1, the second entry's colour.
            Assert.Equal(Color.Navy.ToArgb(), GraphicOptions.ExpDistrColors(1).ToArgb())

            TestHome.OnDialog(Sub(f)
                                  Opened = f.GetType().Name
                                  f.Close()
                              End Sub)
            ' Point (3, 3) lies off any slice, and a double click there opens the options dialog
            ' instead.
            Mouse(Eval, "picEval_DoubleClick", New Point(3, 3))
            Assert.Equal("frmEvalOptions", Opened)
        Finally
            Finish(Main, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub Development_DrawsALinePerCategory_AndTheLegendHidesAndShowsThem()
        Dim Main As frmMain = Nothing
        Dim Saved As GraphicOpt = GraphicOptions
        Dim Eval As frmEvaluation = OpenEvaluation(Main, "btnDevelopment")
        Try
            Assert.Equal("Development", Eval.EvalName)
            ' Development shows the select button, and the legend's check column, column 1, starts
            ' checked.
            Assert.True(Eval.btnDistrSelect.Visible)
            Assert.Equal(True, Eval.dgvDistribution.Item(1, 1).Value)
            Dim Lines As Bitmap = Capture(Eval.picEval)
            ' The point read as Household Items 136.00 is December 9, the only day in the month
            ' with an entry in that category.
            Dim Point As Point = Hit(Eval, Lines, GraphicOptions.DevDistrColors(1), "Household Items 136.00 USD")
            Mouse(Eval, "picEval_MouseClick", Point)
            Assert.Equal("Household Items 136.00 USD", Eval.lblShowValue.Text)

            ' A legend check box hides its line.
            Eval.dgvDistribution.CurrentCell = Eval.dgvDistribution.Item(1, 3)
            ' The check box is changed in code, and the legend's MouseUp handler is then called
            ' directly. Afterwards the hit test at the old point reads nothing, and colour 1 is
            ' gone from the chart.
            Eval.dgvDistribution.Item(1, 3).Value = False
            Mouse(Eval, "dgvDistribution_MouseUp", Point.Empty)
            Assert.Equal("", Eval.GetValue_FromPosition(Point, Eval.picEval, ""))
            Assert.Equal(0, Pixels(Capture(Eval.picEval), GraphicOptions.DevDistrColors(1)))

            ' The legend menu hides all, the select button shows all again.
            TestHome.CallPrivate(Eval, "cmnDeselectAll_Click", Nothing, EventArgs.Empty)
            Lines = Capture(Eval.picEval)
            Assert.Equal(0, Pixels(Lines, GraphicOptions.DevDistrColors(0)) + Pixels(Lines, GraphicOptions.DevDistrColors(2)))
            Eval.btnDistrSelect.PerformClick()
            Lines = Capture(Eval.picEval)
            Assert.True(Pixels(Lines, GraphicOptions.DevDistrColors(0)) > 0 And Pixels(Lines, GraphicOptions.DevDistrColors(1)) > 0)

            ' The legend menu changes the colour of a line.
            Eval.dgvDistribution.ClearSelection()
            ' Row 5 is the third legend entry, so Navy goes into DevDistrColors(2).
            Eval.dgvDistribution.Rows(5).Selected = True
            TestHome.OnDialog(Sub(f)
                                  Eval.cdlEval.Color = Color.Navy
                                  f.Close()
                              End Sub)
            Eval.cmnChangeColor.PerformClick()
            Assert.Equal(Color.Navy.ToArgb(), GraphicOptions.DevDistrColors(2).ToArgb())
            Assert.True(Pixels(Capture(Eval.picEval), Color.Navy) > 0)

            ' Over the year the points are months.
            Eval.cmbShow.SelectedIndex = 3
            ' Over the year, the December point still reads 136, since Household Items has a
            ' single entry in December. Hit throws if no such point is drawn.
            Hit(Eval, Capture(Eval.picEval), GraphicOptions.DevDistrColors(1), "Household Items 136.00 USD")
        Finally
            Finish(Main, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub LegendColours_ChangeOne_AndResetAllAfterTheQuestion()
        Dim Main As frmMain = Nothing
        Dim Saved As GraphicOpt = GraphicOptions
        Dim Eval As frmEvaluation = OpenEvaluation(Main, "btnExpenses")
        Try
            ' The colour before any change, compared again after the reset.
            Dim Initial As Color = GraphicOptions.ExpDistrColors(1)
            Eval.dgvDistribution.Rows(3).Selected = True
            TestHome.OnDialog(Sub(f)
                                  Eval.cdlEval.Color = Color.Navy
                                  f.Close()
                              End Sub)
            ' Row 3 selects the second entry, so both the shared colour at index 1 and the
            ' legend's colour cell in column 1 of that row turn Navy.
            Eval.cmnChangeColor.PerformClick()
            Assert.Equal(Color.Navy.ToArgb(), GraphicOptions.ExpDistrColors(1).ToArgb())
            Assert.Equal(Color.Navy.ToArgb(), Eval.dgvDistribution.Item(1, 3).Style.BackColor.ToArgb())
            Assert.True(Pixels(Capture(Eval.picEval), Color.Navy) > 50)

            ' The reset asks first. No keeps Navy; Yes brings back the colour read before the
            ' change and removes Navy from the chart.
            TestHome.OnDialog(Sub(f) TestHome.Click(f, "No"))
            Eval.cmnResetColors.PerformClick()
            Assert.Equal(Color.Navy.ToArgb(), GraphicOptions.ExpDistrColors(1).ToArgb())
            TestHome.OnDialog(Sub(f) TestHome.Click(f, "Yes"))
            Eval.cmnResetColors.PerformClick()
            Assert.Equal(Initial.ToArgb(), GraphicOptions.ExpDistrColors(1).ToArgb())
            Assert.Equal(0, Pixels(Capture(Eval.picEval), Color.Navy))
        Finally
            Finish(Main, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub Options_OkAppliesAndSavesThem_CancelLeavesThem()
        Dim Main As frmMain = Nothing
        Dim Saved As GraphicOpt = GraphicOptions
        Dim Eval As frmEvaluation = OpenEvaluation(Main, "btnOverView", False)
        Try
            ' The options dialog is filled while it is open. Its background button opens a nested
            ' colour dialog, answered with Beige and OK, and the dialog's own OK applies
            ' everything.
            TestHome.OnDialog(Sub(f)
                                  Dim Options As frmEvalOptions = DirectCast(f, frmEvalOptions)
                                  Options.chkOvervShadow.Checked = False
                                  Options.chkGenLinkGraphTable.Checked = False
                                  Options.rdbGenPrintLandsc.Checked = True
                                  Options.rdbExpColChart.Checked = True
                                  Options.chkDevGridLines.Checked = False
                                  TestHome.OnDialog(Sub(d)
                                                        Options.cldEvalOptions.Color = Color.Beige
                                                        TestHome.Click(d, "OK")
                                                    End Sub)
                                  Options.btnOvervBackgr.PerformClick()
                                  Options.btnOK.PerformClick()
                              End Sub)
            Eval.btnOptions.PerformClick()
            ' Each setting ends False: shadow off, graph no longer linked to the table, landscape
            ' printing, column chart and no grid lines.
            Assert.Equal({False, False, False, False, False}, {GraphicOptions.OvervShadow, GraphicOptions.LinkGraphToTable, GraphicOptions.PrintPortrait, GraphicOptions.ExpChartType, GraphicOptions.DevGridLines})
            Assert.Equal(Color.Beige.ToArgb(), GraphicOptions.OvervBackgroundCol.ToArgb())
            Dim Shot As Bitmap = Capture(Eval.picEval)
            ' Beige must cover more than 1000 sampled pixels, and with the shadow off no sampled
            ' pixel is Gray.
            Assert.True(Pixels(Shot, Color.Beige) > 1000)
            Assert.Equal(0, Pixels(Shot, Color.Gray))
            ' Unlinked, the evaluation's period leaves the main window's alone.
            Eval.cmbShow.SelectedIndex = 3
            ' With the link off, choosing the year in the evaluation leaves the main window's
            ' start at 1 December.
            Assert.Equal(New Date(2026, 12, 1), FormMain.MainStartDate)

            ' Closing the dialog without OK discards the checked shadow, so OvervShadow stays
            ' False.
            TestHome.OnDialog(Sub(f)
                                  DirectCast(f, frmEvalOptions).chkOvervShadow.Checked = True
                                  f.Close()
                              End Sub)
            Eval.btnOptions.PerformClick()
            Assert.False(GraphicOptions.OvervShadow)

            ' Saved on leaving and read at the next start.
            Eval.Close()
            Main.Close()
            ' The restarted main window must show the shadow, chart type and background chosen
            ' above.
            GraphicOptions = Saved
            Main = TestHome.StartMain()
            Assert.False(GraphicOptions.OvervShadow)
            Assert.False(GraphicOptions.ExpChartType)
            Assert.Equal(Color.Beige.ToArgb(), GraphicOptions.OvervBackgroundCol.ToArgb())
        Finally
            Finish(Main, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutFullVersion_DistributionAndDevelopment_ShowTheAdInstead()
        Dim Main As frmMain = Nothing
        Dim Saved As GraphicOpt = GraphicOptions
        Dim Eval As frmEvaluation = OpenEvaluation(Main, "btnOverView", False)
        Try
            Dim Shown As New List(Of String)
            ' Each form is asked twice. Shown.Count grows by one per dialog, so the handler name
            ' alternates Expenses, Development, Expenses, Development.
            For Each Target As Form In {Eval, Eval, Main, Main}
                TestHome.OnDialog(Sub(f)
                                      Shown.Add(f.GetType().Name)
                                      f.Close()
                                  End Sub)
                Dim Name As String = If(Shown.Count Mod 2 = 0, "btnExpenses_Click", "btnDevelopment_Click")
                TestHome.CallPrivate(Target, Name, Nothing, EventArgs.Empty)
            Next
            ' Each of the four calls shows the full-version ad instead, and nothing else changes.
            ' The evaluation stays on Overview with its legend grid hidden, FormEvaluation is
            ' still the same window, and FullVersion remains off.
            Assert.Equal({"frmFullVersionAd", "frmFullVersionAd", "frmFullVersionAd", "frmFullVersionAd"}, Shown)
            Assert.Equal("Overview", Eval.EvalName)
            Assert.False(Eval.dgvDistribution.Visible)
            Assert.Same(Eval, FormEvaluation)
            Assert.False(MainOptions.FullVersion)
        Finally
            Finish(Main, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub SubCategLegend_AnErrorBeforeValidAmounts_ShowsErrorShares()
        Dim Main As frmMain = Nothing
        Dim Saved As GraphicOpt = GraphicOptions
        Dim Eval As frmEvaluation = OpenEvaluation(Main, "btnExpenses")
        ' A sub-category window made here, outside a double click, so its legend method can be
        ' driven with chosen arrays.
        Dim SubCateg As New frmEvalSubCateg
        Try
            SubCateg.Show()
            ' An amount of −1 is the marker that an unknown currency also yields in the monthly
            ' data. Here it stands in the first entry, and the second entry's share, in row 3,
            ' column 4, then reads Error.
            TestHome.CallPrivate(SubCateg, "Show_LegendSubCateg", New String() {"Market", "Bakery"}, New Double() {-1, 50}, SubCateg.dgvLegend)
            Assert.Equal("Error", SubCateg.dgvLegend.Item(4, 3).Value)
        Finally
            SubCateg.Close()
            Finish(Main, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub EvaluationData_SumsPerCategoryAndMonth_KeepsShowFlags_AndMarksUnknownCurrencies()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            ' Clone copies the variable-expenses table's columns without its rows, so the rows
            ' added here are the only data.
            Dim Table As DataTable = TableExpVar.Clone()
            ' The rows on 30 September and 1 December lie outside the period of 1 October to 30
            ' November and are left out.
            Table.Rows.Add(1, "Groceries", "Market", "", New Date(2026, 9, 30), 5, "USD")
            Table.Rows.Add(2, "Groceries", "Market", "", New Date(2026, 10, 1), 100, "USD")
            Table.Rows.Add(3, "Groceries", "Bakery", "", New Date(2026, 10, 20), 50, "USD")
            Table.Rows.Add(4, "Misc", "Cinema", "", New Date(2026, 11, 2), 30, "USD")
            Table.Rows.Add(5, "Groceries", "Market", "", New Date(2026, 11, 30), 20, "USD")
            Table.Rows.Add(6, "Misc", "Cinema", "", New Date(2026, 12, 1), 999, "USD")
            Dim View As DataTable = Nothing, Monthly As DataTable = Nothing, Sum As Double, Total As New Label
            Dim Names() As String = Nothing, Amounts() As Double = Nothing, Show() As Boolean = Nothing
            Dim Run = Sub() Update_Evaluation_Data(Table, View, Monthly, Sum, Total, Names, Amounts, Show, New Date(2026, 10, 1), New Date(2026, 11, 30))
            Run()
            ' Four rows fall in the period. October holds 100 + 50 = 150 and November holds 30 +
            ' 20 = 50.
            Assert.Equal(4, View.Rows.Count)
            Assert.Equal("10/2026=150, 11/2026=50", String.Join(", ", Monthly.Rows.Cast(Of DataRow).Select(Function(r) r(0) & "/" & r(1) & "=" & r(2))))
            Assert.Equal({"Groceries", "Misc"}, Names)
            ' Groceries sums to 100 + 50 + 20 = 170 and Misc to 30, and the total label shows 200.
            Assert.Equal({170.0, 30.0}, Amounts)
            Assert.Equal({True, True}, Show)
            Assert.Equal("200.00", Total.Text)

            ' The same categories keep the user's choice; a new category shows all again.
            Show(1) = False
            ' Rerunning with the same categories keeps the cleared flag. Adding Rent changes the
            ' categories, and every flag is set again.
            Run()
            Assert.Equal({True, False}, Show)
            Table.Rows.Add(7, "Rent", "Flat", "", New Date(2026, 11, 3), 1, "USD")
            Run()
            Assert.Equal({True, True, True}, Show)

            ' An amount in a currency the book does not know makes its month and the total an error.
            Table.Rows.Add(8, "Misc", "Cinema", "", New Date(2026, 11, 4), 7, "XYZ")
            ' The unknown XYZ makes November −1, while October keeps 150 and the total label reads
            ' Error.
            Table.Rows.Add(9, "Misc", "Cinema", "", New Date(2026, 11, 5), 3, "USD")
            Run()
            Assert.Equal(-1.0, Monthly.Rows(1)(2))
            Assert.Equal(150.0, Monthly.Rows(0)(2))
            Assert.Equal("Error", Total.Text)

            ' A first category whose total is zero, or one without a name, keeps the categories after it.
            Dim Grouped As DataTable = TableExpVar.Clone()
            Grouped.Rows.Add(1, "Refund", "Shop", "", New Date(2026, 10, 5), 0, "USD")
            Grouped.Rows.Add(2, "Misc", "Cinema", "", New Date(2026, 10, 6), 30, "USD")
            Dim GroupNames(0) As String, GroupAmounts(0) As Double
            ' With the last argument True, the names come from the third column, the sub-category.
            ' Refund's zero amount for Shop still leaves Cinema in the result, which lists Cinema
            ' at 30 first and Shop at 0 after it.
            Group_Category_Percent(Grouped, GroupNames, GroupAmounts, New Date(2026, 10, 1), New Date(2026, 10, 31), True)
            Assert.Equal({"Cinema", "Shop"}, GroupNames)
            Assert.Equal({30.0, 0.0}, GroupAmounts)
            ' An empty sub-category name with an amount of 10 still keeps both groups, giving 30
            ' and 10. The arrays are redimensioned first because they hold the earlier results.
            Grouped.Rows(0)(2) = ""
            Grouped.Rows(0)(5) = 10
            ReDim GroupNames(0), GroupAmounts(0)
            Group_Category_Percent(Grouped, GroupNames, GroupAmounts, New Date(2026, 10, 1), New Date(2026, 10, 31), True)
            Assert.Equal({30.0, 10.0}, GroupAmounts)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DevelopmentData_SumsPerCategoryByDay_Week_OrMonth()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Dim View As DataTable = TableExpVar.Clone()
            View.Rows.Add(1, "Groceries", "Market", "", New Date(2026, 10, 5), 100, "USD")
            View.Rows.Add(2, "Groceries", "Bakery", "", New Date(2026, 10, 5), 50, "USD")
            View.Rows.Add(3, "Misc", "Cinema", "", New Date(2026, 10, 6), 30, "USD")
            View.Rows.Add(4, "Groceries", "Market", "", New Date(2026, 11, 30), 20, "USD")
            Dim Names() As String = {"Groceries", "Misc"}
            Dim Series() As DataTable = Nothing
            ' Lists a series' rows as label:amount, leaving out rows whose amount reads 0.
            Dim Points = Function(i As Integer) String.Join(" ", Series(i).Rows.Cast(Of DataRow).Where(Function(r) r(1) <> "0").Select(Function(r) r(0) & ":" & r(1)))

            ' 31 days: one point a day, labelled day-weekday (5 October 2026 is a Monday).
            Update_Development_Data(View, Series, Names, New Date(2026, 10, 1), New Date(2026, 10, 31))
            ' Thirty-one days give one row per day. 1 October 2026 is a Thursday, so its label is
            ' 1-4, counting Monday as 1.
            Assert.Equal(31, Series(0).Rows.Count)
            Assert.Equal("1-4", Series(0).Rows(0)(0))
            ' Both Groceries rows fall on 5 October: 100 + 50 = 150.
            Assert.Equal("5-1:150", Points(0))
            Assert.Equal("6-2:30", Points(1))

            ' 61 days: weeks from Monday to Sunday, the first one ending on the first Sunday.
            Update_Development_Data(View, Series, Names, New Date(2026, 10, 1), New Date(2026, 11, 30))
            ' Over 61 days, the first point runs from 1 to 4 October. Weeks then start on 5
            ' October (W 41) and continue up to 30 November (W 49), ten points in all. Groceries
            ' has 150 in W 41 and 20 in W 49.
            Assert.Equal("W 41:150 W 49:20", Points(0))
            Assert.Equal(10, Series(0).Rows.Count)

            ' A year: one point a month; an unknown currency makes its month -1.
            View.Rows.Add(5, "Misc", "Cinema", "", New Date(2026, 12, 24), 9, "XYZ")
            ' The XYZ row on 24 December gives Misc −1 for December. Groceries shows 150 in
            ' October and 20 in November.
            Update_Development_Data(View, Series, Names, New Date(2026, 1, 1), New Date(2026, 12, 31))
            Assert.Equal(12, Series(0).Rows.Count)
            Assert.Equal("10:150 11:20", Points(0))
            Assert.Equal("10:30 12:-1", Points(1))
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ScaleMax_RoundsUpToTheNextScaleStep()
        ' Each pair is an input and its expected maximum: 2.5 goes to 3, 12 to 15, 120 to 150 and
        ' 2120 to 3000. Values already on a step, such as 5 or 7500, stay as they are, and so does
        ' 0.
        Dim Steps As New Dictionary(Of Single, Single) From {{0.5F, 1}, {1, 1}, {2.5F, 3}, {5, 5}, {5.01F, 10}, {12, 15}, {74, 75}, {120, 150}, {2120, 3000}, {7500, 7500}, {9999, 10000}, {12345, 12345}, {0, 0}}
        For Each Pair In Steps
            Assert.Equal(Pair.Value, Determine_ScaleMax(Pair.Key))
        Next
    End Sub
End Class
