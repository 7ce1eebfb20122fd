Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' The three print jobs, each through its form's own PrintPage handler drawing into A4-sized
''' bitmaps (1 pixel = 1/100 inch), and the full-version gate of the report's charts. A page is
''' read as its count of text lines: runs of pixel rows holding near-black pixels inside the frames.
''' </summary>
Public Class PrintTests
    ''' <summary>
    ''' Enters one item through the main window's controls, in the order a user would: the kind's
    ''' radio button, then date, category, sub category and amount, then the add button.
    ''' </summary>
    Private Shared Sub Add(Main As frmMain, Kind As RadioButton, Day As Date, Category As String, SubCategory As String, Amount As String)
        Kind.Checked = True
        Main.dtpDate.Value = Day
        Main.cmbCategory.Text = Category
        Main.cmbSubCategory.Text = SubCategory
        Main.txtNewItemAmount.Text = Amount
        Main.btnAddIncExp.PerformClick()
        ' Puts the date picker back to today, so an item added for last year does not leave the
        ' window on that date for the next step.
        Main.dtpDate.Value = Today
    End Sub

    ''' <summary>Calls Handler page by page until HasMorePages is False; returns each page's line count.</summary>
    Private Shared Function PrintPages(Form As Form, Handler As String, Document As PrintDocument, Optional Shots As List(Of Bitmap) = Nothing) As List(Of Integer)
        Dim Lines As New List(Of Integer)
        ' The handler is private, so it is found by name among the form's non-public instance
        ' methods; a wrong name leaves Method as Nothing and the first Invoke throws.
        Dim Method As MethodInfo = Form.GetType().GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Each call gets fresh event args on a fresh white page, so HasMorePages starts False
        ' every time and only the form's own state carries the position from page to page.
        Do
            ' 827 by 1169 pixels at 1/100 inch is 8.27 by 11.69 inches, the A4 sheet.
            Dim Page As New Bitmap(827, 1169)
            Using G As Graphics = Graphics.FromImage(Page)
                G.Clear(Color.White)
                ' The margin rectangle runs from 100 to 727 across and from 100 to 1069 down,
                ' while the page bounds cover the whole bitmap.
                Dim Args As New PrintPageEventArgs(G, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), Document.DefaultPageSettings)
                ' The document is passed as sender, as the print controller would raise the event.
                Method.Invoke(Form, {Document, Args})
                Dim Count As Integer = 0, Inked As Boolean = False
                For Y As Integer = 0 To Page.Height - 1
                    Dim Dark As Boolean = False
                    ' The scan stays 4 pixels inside the left margin and 5 inside the right, so
                    ' vertical frame lines on the margin edges do not make every row dark.
                    For X As Integer = 104 To 722
                        Dim C As Color = Page.GetPixel(X, Y)
                        If C.R < 80 And C.G < 80 And C.B < 80 Then Dark = True : Exit For
                    Next
                    ' A line is a run of dark rows, counted at its first row: dark rows 200 to 212
                    ' and 230 to 241 give a count of 2.
                    If Dark And Not Inked Then Count += 1
                    Inked = Dark
                Next
                Lines.Add(Count)
                ' Pages handed to Shots stay alive for the caller to compare; the Using block
                ' disposes only the Graphics.
                If Shots Is Nothing Then Page.Dispose() Else Shots.Add(Page)
                If Not Args.HasMorePages Then Return Lines
            End Using
        Loop While Lines.Count < 30
        Return Lines
    End Function

    ''' <summary>Opens the report dialog from the main window and returns its pages' line counts.</summary>
    Private Shared Function PrintReport(Main As frmMain) As List(Of Integer)
        Dim Lines As List(Of Integer) = Nothing
        ' The handler is set up before the click because the report dialog is modal: it runs from
        ' the dialog's message loop, prints and closes it, and only then does PerformClick return
        ' with Lines filled. If no dialog opens, Lines stays Nothing.
        TestHome.OnDialog(Sub(f)
                              Dim Report As frmPrintMain = DirectCast(f, frmPrintMain)
                              Lines = PrintPages(Report, "pdcPrintMain_PrintPage", Report.pdcPrintMain)
                              Report.Close()
                          End Sub)
        Main.btnPrint.PerformClick()
        Return Lines
    End Function

    ''' <summary>
    ''' Compares every second pixel in both directions, a quarter of the page, by exact colour. B
    ''' must be at least as large as A, which holds for pages from PrintPages.
    ''' </summary>
    Private Shared Function Same(A As Bitmap, B As Bitmap) As Boolean
        For Y As Integer = 0 To A.Height - 1 Step 2
            For X As Integer = 0 To A.Width - 1 Step 2
                If A.GetPixel(X, Y) <> B.GetPixel(X, Y) Then Return False
            Next
        Next
        Return True
    End Function

    Private Shared Function OpenEvaluation(Button As Button) As frmEvaluation
        ' The menu tab holding the evaluation buttons is selected first, as a user would have to;
        ' the click returns with the evaluation window open.
        DirectCast(Button.FindForm(), frmMain).tabMenuMain.SelectedIndex = 1
        Button.PerformClick()
        Return Application.OpenForms.OfType(Of frmEvaluation)().Last()
    End Function

    <Fact>
    Public Sub Report_PrintsEveryItemOfThePeriod_OverTwoPages()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Add(Main, Main.rdbIncome, Today, "Salary", "Job", "2500")
            For i As Integer = 1 To 60
                ' Sixty variable expenses cycle through three categories and five shop names, with
                ' amounts from 1.25 to 60.25.
                Add(Main, Main.rdbExpVar, Today, {"Groceries", "Household Items", "Misc"}(i Mod 3), "Shop " & i Mod 5, CStr(i + 0.25))
            Next
            Dim Before As List(Of Integer) = PrintReport(Main)
            Assert.Equal(2, Before.Count)

            Add(Main, Main.rdbExpVar, Today.AddYears(-1), "Misc", "Shop 1", "7")
            Add(Main, Main.rdbExpVar, Today, "Misc", "Shop 1", "8")
            Dim After As List(Of Integer) = PrintReport(Main)
            Assert.Equal(2, After.Count)
            ' The item of the period adds one line, the one of last year none.
            Assert.Equal(Before.Sum() + 1, After.Sum())
            ' A remark's line break, LF alone (Mono's TextBox) or CR LF, makes its row taller.
            Using Report As New frmPrintMain, Page As New Bitmap(10, 10), G As Graphics = Graphics.FromImage(Page)
                ' Empty bounds and no page settings: the args only carry a Graphics for measuring
                ' text.
                Dim Args As New PrintPageEventArgs(G, Rectangle.Empty, Rectangle.Empty, Nothing)
                ' Row height for a single column 300 wide holding the remark, measured with the
                ' report's font.
                Dim Height = Function(Remark As String) Report.Print_Determine_RowHeight({300.0F}, {Remark}, Report.Font, Nothing, Args)
                Assert.True(Height("aunt" & vbLf & "and uncle") > Height("aunt and uncle"))
                Assert.Equal(Height("aunt" & vbCrLf & "and uncle"), Height("aunt" & vbLf & "and uncle"))
            End Using
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Report_PrintsChartsOnlyWithFullVersion()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Add(Main, Main.rdbExpVar, Today, "Groceries", "Shop", "12")
            ' A single item fits the free version's report on one page.
            Assert.Equal(1, PrintReport(Main).Count)
            ' Without tables, the free version's ticked but disabled charts are no print item either.
            Dim Said As String = Nothing
            ' The print dialog's handler unticks both tables and registers the message box's
            ' handler before clicking Print, since that box opens modally inside the click.
            TestHome.OnDialog(Sub(f)
                                  Dim Report As frmPrintMain = DirectCast(f, frmPrintMain)
                                  Report.chkTableSummary.Checked = False
                                  Report.chkTableAllItems.Checked = False
                                  TestHome.OnDialog(Sub(m)
                                                        Said = TestHome.MessageText(m)
                                                        m.Close()
                                                    End Sub)
                                  Report.btnPrint.PerformClick()
                                  Report.Close()
                              End Sub)
            Main.btnPrint.PerformClick()
            Assert.Equal("Please select at least one print item!", Said)
            ' With the full version the charts become print items and add pages.
            MainOptions.FullVersion = True
            Assert.True(PrintReport(Main).Count > 1)
        Finally
            ' MainOptions is shared by all tests, so the flag is reset even when an assertion
            ' fails.
            MainOptions.FullVersion = False
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EvaluationChart_PrintsOnePage_WithTheSumsOfThePeriod()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            Add(Main, Main.rdbIncome, Today, "Salary", "Job", "900")
            Add(Main, Main.rdbExpVar, Today, "Groceries", "Shop", "300")
            Dim Pages As New List(Of Bitmap)
            ' Pass 1 prints the first two items, pass 2 adds one of last year and pass 3 one of
            ' today. Each pass opens a new evaluation window, so the chart is drawn from the
            ' current data, and Pages collects the three pages in that order.
            For Pass As Integer = 1 To 3
                If Pass = 2 Then Add(Main, Main.rdbExpVar, Today.AddYears(-1), "Misc", "Shop", "500")
                If Pass = 3 Then Add(Main, Main.rdbExpVar, Today, "Misc", "Shop", "500")
                Dim Eval As frmEvaluation = OpenEvaluation(Main.btnOverView)
                Assert.Single(PrintPages(Eval, "prdEvalChart_PrintPage", Eval.prdEvalChart, Pages))
                Eval.Close()
            Next
            ' Last year's item leaves the page as it was; one of the period changes it.
            Assert.True(Same(Pages(0), Pages(1)))
            Assert.False(Same(Pages(0), Pages(2)))
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OverviewPrintout_TakesNeitherTheDistributionTitleNorItsShadow()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        ' The shadow option is global; its value is kept here and restored in Finally.
        Dim Shadow As Boolean = GraphicOptions.ExpShadow
        Try
            Add(Main, Main.rdbExpVar, Today, "Groceries", "Shop", "300")
            Dim Eval As frmEvaluation = OpenEvaluation(Main.btnOverView)
            Dim Pages As New List(Of Bitmap)
            ' The first print shows the income distribution, the second the fixed expenses with
            ' the shadow option flipped. Equal pages mean that neither the chosen distribution's
            ' title nor the shadow reaches the printout.
            Eval.rdbDistrIncome.Checked = True
            PrintPages(Eval, "prdEvalChart_PrintPage", Eval.prdEvalChart, Pages)
            Eval.rdbDistrExpFix.Checked = True
            GraphicOptions.ExpShadow = Not Shadow
            PrintPages(Eval, "prdEvalChart_PrintPage", Eval.prdEvalChart, Pages)
            Eval.Close()
            Assert.True(Same(Pages(0), Pages(1)))
        Finally
            GraphicOptions.ExpShadow = Shadow
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SubCategoryChart_PrintsOnePage_WithTheSubCategoriesOfThePeriod()
        TestHome.Fresh()
        Dim Main As frmMain = TestHome.StartMain()
        Try
            ' Bakery and Market have items in the period; Kiosk has only last year's item until
            ' pass 2 adds one of today.
            Add(Main, Main.rdbExpVar, Today, "Groceries", "Bakery", "12")
            Add(Main, Main.rdbExpVar, Today, "Groceries", "Market", "30")
            Add(Main, Main.rdbExpVar, Today.AddYears(-1), "Groceries", "Kiosk", "5")
            Dim Lines As New List(Of List(Of Integer))
            For Pass As Integer = 1 To 2
                If Pass = 2 Then Add(Main, Main.rdbExpVar, Today, "Groceries", "Kiosk", "9")
                Dim Eval As frmEvaluation = OpenEvaluation(Main.btnOverView)
                ' The details window is opened modally below, so this handler prints it and closes
                ' it to let ShowDialog return.
                TestHome.OnDialog(Sub(f)
                                      Dim SubCateg As frmEvalSubCateg = DirectCast(f, frmEvalSubCateg)
                                      Lines.Add(PrintPages(SubCateg, "prdEvalSubCateg_PrintPage", SubCateg.prdEvalSubCateg))
                                      SubCateg.Close()
                                  End Sub)
                ' As the legend's context menu opens it for the selected category.
                Dim Details As New frmEvalSubCateg With {.TableName = "tabExpVar", .CategName = "Groceries"}
                Details.ShowDialog()
                Eval.Close()
            Next
            ' Kiosk joins the legend once it has an item in the period.
            Assert.Single(Lines(0))
            Assert.Single(Lines(1))
            Assert.Equal(Lines(0)(0) + 1, Lines(1)(0))
        Finally
            Main.Close()
        End Try
    End Sub
End Class
