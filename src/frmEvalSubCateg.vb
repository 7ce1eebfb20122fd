' Shows how the entries of one category split across its subcategories, as a pie or column chart
' with a color legend, and prints the same view. On load, TableName picks one of FormEvaluation's
' evaluation tables. The rows of the chosen category are copied out and grouped into two parallel
' arrays of subcategory names and amounts. The legend, the on-screen chart, the click lookup and
' the printout all read those arrays. Colors come from the shared GraphicOptions.ExpDistrColors
' array, and the chart is drawn straight onto the picture box, so every change of colors, size or
' options ends in a rebuilt legend and a fresh Draw_Chart call.
Imports System.Drawing.Printing

Public Class frmEvalSubCateg
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Fields, Property
    ''' </summary>
    ''' 
    Private _CategName As String
    ''' <summary>
    ''' Load compares this against four table names; any other value skips Update_TableViewCateg,
    ''' and the two sum arrays keep their initial contents.
    ''' </summary>
    Private _TableName As String
    ''' <summary>
    ''' A caller may set this, but Update_TableViewCateg overwrites it with the sum of the
    ''' subcategory amounts before SetLanguageSubCategEvaluation puts it into lblTotal.
    ''' </summary>
    Private _CategTotal As Double
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Fields, other
    ''' </summary>
    ''' 
    Private ttpButtons() As ToolTip
    ''' <summary>
    ''' Rebuilt on every Update_TableViewCateg call and holds only the rows whose category equals
    ''' CategName.
    ''' </summary>
    Private TableViewCateg As DataTable
    ''' <summary>
    ''' Parallel to Sum_AmountSubCateg: index k is the k-th chart element and the legend data row
    ''' 2k+1. It starts as a one-element array holding Nothing, not as Nothing, so the IsNothing
    ''' checks elsewhere pass even before any data is loaded.
    ''' </summary>
    Private Sum_NameSubCateg() As String = New String(0) {}
    ''' <summary>
    ''' Amounts matching Sum_NameSubCateg index by index; it starts as one element with value 0.
    ''' </summary>
    Private Sum_AmountSubCateg() As Double = New Double(0) {}
    ''' <summary>
    ''' Set by Load and LocationChanged and cleared by OnPaint after one chart draw.
    ''' </summary>
    Private RePaint As Boolean
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Public Property Procedures
    ''' </summary>
    Public Property CategName As String
        Get
            Return _CategName
        End Get
        Set(value As String)
            _CategName = value
        End Set
    End Property
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Public Property Procedures
    ''' </summary>
    Public Property TableName As String
        Get
            Return _TableName
        End Get
        Set(value As String)
            _TableName = value
        End Set
    End Property
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Public Property Procedures
    ''' </summary>
    Public Property CategTotal As Double
        Get
            Return _CategTotal
        End Get
        Set(value As Double)
            _CategTotal = value
        End Set
    End Property
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub frmEvalSubCateg_Load(sender As Object, e As EventArgs) Handles Me.Load
        '' Initialize
        RePaint = True
        ' The order of the steps below matters: the data must be loaded first, because the
        ' language step writes CategTotal into lblTotal and the legend and chart read the sum
        ' arrays that Update_TableViewCateg fills.
        dgvLegend.BorderStyle = BorderStyle.None
        '' Get data
        If TableName = "tabIncome" Then Call Update_TableViewCateg(FormEvaluation.TableViewEvalInc)
        ' The four checks are independent; since each compares against a different literal, at
        ' most one of them loads data.
        If TableName = "tabExpFix" Then Call Update_TableViewCateg(FormEvaluation.TableViewEvalExpFix)
        If TableName = "tabExpVar" Then Call Update_TableViewCateg(FormEvaluation.TableViewEvalExpVar)
        If TableName = "tabExpAll" Then Call Update_TableViewCateg(FormEvaluation.TableViewEvalExpAll)
        '' Set language
        Call SetLanguageSubCategEvaluation()
        '' Hide "Value"-Label 
        lblShowValue.Text = ""
        ' The value label stays hidden until a click on the chart finds a value.
        lblShowValue.Visible = False
        '' Show legend (and sort)
        Call Show_LegendSubCateg(Sum_NameSubCateg, Sum_AmountSubCateg, dgvLegend)
        '' Draw chart
        Call Draw_Chart()
        '' Update StatusBar
        Call Update_StatusBarEvalSubCateg()
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub frmEvalSubCateg_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        '' btnPrint
        Dim BtnMargin As Single = 12
        Dim PicMargin As Single = 12
        ' The print button stays 12 pixels from the right edge. The picture box fills the client
        ' area to its right margin and down to 12 pixels above the status strip, and the legend
        ' grid takes the same height.
        btnPrint.Left = CInt(ClientSize.Width - PicMargin - btnPrint.Width)
        '' picEvalSubCateg
        picEvalSubCateg.Width = CInt(ClientSize.Width - picEvalSubCateg.Left - PicMargin)
        picEvalSubCateg.Height = CInt(ClientSize.Height - picEvalSubCateg.Top - tslStatus.Height - BtnMargin)
        dgvLegend.Height = picEvalSubCateg.Height
        '' Hide "Value"-Label 
        lblShowValue.Text = ""
        ' The label is cleared because its position belonged to the old layout. The chart is
        ' redrawn at the new size, since drawing made through CreateGraphics is not kept by the
        ' picture box.
        lblShowValue.Visible = False
        '' Draw chart
        Call Draw_Chart()
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary> 
    Private Sub frmEvalSubCateg_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' A move only sets the flag; the next OnPaint redraws the chart once and clears it.
        RePaint = True
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub dgvLegend_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLegend.SelectionChanged
        ' Legend rows alternate between spacer and data rows, starting with a spacer. With three
        ' subcategories, rows 0, 2, 4 and 6 are spacers and rows 1, 3 and 5 hold data. Selecting a
        ' spacer undoes the selection, removes the context menu and leaves the loop; a selected
        ' data row attaches the color menu.
        If dgvLegend.RowCount > 0 Then
            For n As Integer = 0 To dgvLegend.Rows.Count - 1
                If dgvLegend.Rows(n).Selected = True Then
                    If n Mod 2 = 0 Then
                        dgvLegend.Rows(n).Selected = False
                        dgvLegend.ContextMenuStrip = Nothing
                        Exit For
                    Else
                        dgvLegend.ContextMenuStrip = cmnLegend
                    End If
                End If
            Next
        Else
            dgvLegend.ContextMenuStrip = Nothing
        End If
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub cmnChangeColor_Click(sender As Object, e As EventArgs) Handles cmnChangeColor.Click
        ' Counter becomes the color index of the selected legend row: while scanning, it advances
        ' by one for each unselected data row (odd index) passed, and it wraps to 0 at the bound
        ' checked below.
        Dim CurRow As Integer = -1
        Dim Counter As Integer = 0
        If dgvLegend.RowCount > 0 Then
            For CurRow = 0 To dgvLegend.RowCount - 1
                If dgvLegend.Rows(CurRow).Selected = True Then
                    ' If the dialog is cancelled, ColorDialog keeps the color assigned just
                    ' before, so the same value is written back.
                    cdlEvalSubCateg.Color = GraphicOptions.ExpDistrColors(Counter)
                    cdlEvalSubCateg.ShowDialog()
                    GraphicOptions.ExpDistrColors(Counter) = cdlEvalSubCateg.Color
                    Call Show_LegendSubCateg(Sum_NameSubCateg, Sum_AmountSubCateg, dgvLegend)
                    lblShowValue.Text = ""
                    lblShowValue.Visible = False
                    Call Draw_Chart()
                    ' Rebuilding the legend clears every selection, so the edited row is made
                    ' current again.
                    dgvLegend.CurrentCell = dgvLegend.Item(0, CurRow)
                    Exit For
                Else
                    If CurRow Mod 2 <> 0 Then
                        If Counter < UBound(GraphicOptions.DevDistrColors, 1) Then
                            Counter += 1
                        Else
                            Counter = 0
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub cmnResetColor_Click(sender As Object, e As EventArgs) Handles cmnResetColor.Click
        Dim Answer As MsgBoxResult
        ' Only Deutsch gets a German prompt; every other language setting shows the English text.
        Select Case MainOptions.Language
            Case Is = "Deutsch"
                Answer = MsgBox("Möchten Sie wirklich alle Farben auf Voreinstellung zurücksetzen?", MsgBoxStyle.YesNo, MsgTitle)
            Case Is = "English"
                Answer = MsgBox("Do you really want to reset all colors to initial settings?", MsgBoxStyle.YesNo, MsgTitle)
            Case Else
                Answer = MsgBox("Do you really want to reset all colors to initial settings?", MsgBoxStyle.YesNo, MsgTitle)
        End Select
        If Answer = vbYes Then
            ' After the shared color array is reset, the legend and the chart are rebuilt so that
            ' both show the new colors.
            Call Initialize_Colors(GraphicOptions.ExpDistrColors)
            Call Show_LegendSubCateg(Sum_NameSubCateg, Sum_AmountSubCateg, dgvLegend)
            lblShowValue.Text = ""
            lblShowValue.Visible = False
            Call Draw_Chart()
        End If
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub dgvLegend_DoubleClick(sender As Object, e As EventArgs) Handles dgvLegend.DoubleClick
        ' A double-click on the legend works like the context menu's change-color entry on the
        ' selected row.
        Call cmnChangeColor_Click(sender, e)
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub picEvalSubCateg_MouseClick(sender As Object, e As MouseEventArgs) Handles picEvalSubCateg.MouseClick
        ' The click position is in picture-box coordinates;
        ' FormEvaluation.GetValue_FromPosition_ExpChart returns the value text and, through
        ' strLabel, the matching subcategory name, or an empty value when the click hits no
        ' element.
        Dim Position As Point
        Dim strValue As String = ""
        Dim strLabel As String = ""
        Position.X = e.X
        Position.Y = e.Y
        '' Get the corresponding value from the mouse position
        strValue = FormEvaluation.GetValue_FromPosition_ExpChart(Position, picEvalSubCateg, strLabel, Sum_NameSubCateg, Sum_AmountSubCateg, GraphicOptions.ExpChartType)
        '' Show label with the value near the mouse position
        If strValue <> "" Then
            ' The label's bottom-left corner is placed at the click point, converted to form
            ' coordinates by adding the picture box offset. A click at (40, 60) in a box at (10,
            ' 20) with a 15-pixel label gives Left 50 and Top 65.
            lblShowValue.Text = strValue
            lblShowValue.Visible = True
            lblShowValue.Left = Position.X + picEvalSubCateg.Left
            lblShowValue.Top = Position.Y + picEvalSubCateg.Top - lblShowValue.Height
        Else
            lblShowValue.Text = ""
            lblShowValue.Visible = False
        End If
        '' Draw chart
        Call Draw_Chart()
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub picEvalSubCateg_DoubleClick(sender As Object, e As MouseEventArgs) Handles picEvalSubCateg.DoubleClick
        ' Double-clicking a chart element lets the user recolor that subcategory; double-clicking
        ' empty space, or a label not found in the names, opens the evaluation options dialog
        ' instead. The options form is created up front and disposed after either branch.
        Dim Position As Point
        Dim strValue As String = ""
        Dim strLabel As String = ""
        Dim frmEvalOpt As New frmEvalOptions
        Dim i As Integer = -1
        Dim j As Integer = 0
        Position.X = e.X
        Position.Y = e.Y
        '' Get the corresponding value from the mouse position
        strValue = FormEvaluation.GetValue_FromPosition_ExpChart(Position, picEvalSubCateg, strLabel, Sum_NameSubCateg, Sum_AmountSubCateg, GraphicOptions.ExpChartType)
        '' Is there a value or not
        If strValue <> "" Then
            '' There is a value
            '' Find the index that belongs to the label
            If IsNothing(Sum_NameSubCateg) = False Then
                ' The search is linear and stops at the first match, so duplicate subcategory
                ' names all resolve to the first one's color.
                If UBound(Sum_NameSubCateg, 1) >= 0 Then
                    For j = 0 To UBound(Sum_NameSubCateg, 1)
                        If Sum_NameSubCateg(j) = strLabel Then
                            i = j
                            Exit For
                        End If
                    Next
                End If
            End If
            If i > -1 Then
                ' The modulo wraps the index onto the color array the way the legend cycles
                ' colors. With ten colors, subcategory 13 uses color 3.
                i = i Mod (UBound(GraphicOptions.ExpDistrColors, 1) + 1)
                cdlEvalSubCateg.Color = GraphicOptions.ExpDistrColors(i)
                cdlEvalSubCateg.ShowDialog()
                GraphicOptions.ExpDistrColors(i) = cdlEvalSubCateg.Color
            Else
                ' This is reached when the label has no match in Sum_NameSubCateg.
                frmEvalOpt.EvalName = FormEvaluation.EvalName
                frmEvalOpt.StartPosition = FormStartPosition.CenterParent
                frmEvalOpt.ShowDialog()
            End If
        Else
            '' There is no value
            frmEvalOpt.EvalName = FormEvaluation.EvalName
            frmEvalOpt.StartPosition = FormStartPosition.CenterParent
            frmEvalOpt.ShowDialog()
        End If
        ' The legend and chart are rebuilt after either dialog, because the colors or the options
        ' may have changed.
        frmEvalOpt.Dispose()
        Call Show_LegendSubCateg(Sum_NameSubCateg, Sum_AmountSubCateg, dgvLegend)
        lblShowValue.Text = ""
        lblShowValue.Visible = False
        Call Draw_Chart()
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' The document name gets a language-dependent prefix, and the date is appended below.
        Select Case MainOptions.Language
            Case Is = "Deutsch"
                prdEvalSubCateg.DocumentName = "Haushaltsbuch_Auswertung_"
            Case Is = "English"
                prdEvalSubCateg.DocumentName = "Household_Accounting_Book_Evaluation_"
            Case Is = "Espanol"
                prdEvalSubCateg.DocumentName = "Household_Accounting_Book_Evaluación_"
            Case Else
                prdEvalSubCateg.DocumentName = "Household_Accounting_Book_Evaluation_"
        End Select
        ' The date suffix is the year followed by a zero-padded two-digit month and day, eight
        ' digits in all.
        prdEvalSubCateg.DocumentName += CStr(Today.Year) + Format(Today.Month, "00") + Format(Today.Day, "00")
        pdlEvalSubCateg.Document = prdEvalSubCateg
        ' Printing starts only when the print dialog returns OK; any exception from Print is
        ' caught and reported in a localized message box.
        If pdlEvalSubCateg.ShowDialog() = DialogResult.OK Then
            Try
                prdEvalSubCateg.Print()
            Catch ex As Exception
                Select Case MainOptions.Language
                    Case Is = "Deutsch"
                        MsgBox("Die Datei ist in einer anderen Anwendung geöffnet. Ein Überschreiben ist deshalb nicht möglich. Schlieẞen Sie die Datei und wiederholen Sie den Druckvorgang.", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Is = "English"
                        MsgBox("The file is already open in another application. Overwriting is therefore not possible. Please close the file first and repeat the print operation.", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("The file is already open in another application. Overwriting is therefore not possible. Please close the file first and repeat the print operation.", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            End Try
        End If
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Events
    ''' </summary>
    Private Sub prdEvalSubCateg_PrintPage(sender As Object, e As PrintPageEventArgs) Handles prdEvalSubCateg.PrintPage
        ' Lays out and draws the single printed page: a title band, then the chart and legend,
        ' either upright or rotated by 90 degrees depending on GraphicOptions.PrintPortrait. The
        ' brushes, font and pen are created per page and disposed at the end.
        Dim lng_PaperSizeWidth As Integer
        Dim lng_PaperSizeHeight As Integer
        Dim Counter As Integer
        Dim Temp As Single
        Dim Brush_BackColor As New SolidBrush(Color.LightGray)
        Dim Brush_FontColor As New SolidBrush(Color.Black)
        Dim Font_Text As New Drawing.Font("Arial", 12, FontStyle.Bold)
        Dim Pen_Border As New Pen(Color.Black)
        Dim b_TabLegend() As Boolean = Nothing
        ' SetPrintUnits runs before any size is read or measured, so all of the coordinates below
        ' use the units it sets on this Graphics.
        SetPrintUnits(e.Graphics)
        '' *******************************************************************************************
        lng_PaperSizeWidth = prdEvalSubCateg.DefaultPageSettings.PaperSize.Width 'Breite A4: 827
        lng_PaperSizeHeight = prdEvalSubCateg.DefaultPageSettings.PaperSize.Height 'Höhe A4: 1169
        ' In landscape the paper dimensions are swapped, so the width variable always holds the
        ' horizontal extent of the page.
        If prdEvalSubCateg.DefaultPageSettings.Landscape = True Then
            Temp = lng_PaperSizeWidth
            lng_PaperSizeWidth = lng_PaperSizeHeight
            lng_PaperSizeHeight = CInt(Temp)
        End If
        '' *******************************************************************************************
        '' Berechnungen + settings + Positionen im/am Dokument
        Dim str_PageTitle As String = Me.Text
        Dim MarginLeft As Integer = prdEvalSubCateg.DefaultPageSettings.Margins.Left
        Dim MarginRight As Integer = prdEvalSubCateg.DefaultPageSettings.Margins.Right
        Dim MarginTop As Integer = prdEvalSubCateg.DefaultPageSettings.Margins.Top
        Dim MarginBottom As Integer = prdEvalSubCateg.DefaultPageSettings.Margins.Bottom
        '' hier: MarginLef/MarginTop willkürlich gerundet
        Dim rectPageTitle As New Rectangle(MarginLeft, MarginTop, lng_PaperSizeWidth - MarginLeft - MarginRight, CInt(lng_PaperSizeHeight * 0.05))
        ' The chart keeps the aspect ratio 736:378. With a width of 827 and 100 on each margin,
        ' the title width is 627, which gives a chart height of CInt(627 * 378 / 736) = 322.
        Dim rectChart_Landscape As New Rectangle(MarginLeft, CInt(rectPageTitle.Bottom + lng_PaperSizeHeight * 0.02), rectPageTitle.Width, CInt(rectPageTitle.Width * 378 / 736))
        ' The _Portrait rectangles are meant for drawing after RotateTransform(90), which maps a
        ' drawn point (x, y) to page position (-y, x). Here x runs down the page below the title,
        ' and the negative y range puts the chart into the right three-quarters of the printable
        ' width. With margin 100 and width 627, the chart covers page X 257 to 727.
        Dim rectChart_Portrait As New Rectangle(CInt(rectPageTitle.Bottom + lng_PaperSizeHeight * 0.02), (-1 * (MarginLeft + rectPageTitle.Width)), CInt(lng_PaperSizeHeight - MarginTop - rectPageTitle.Height - lng_PaperSizeHeight * 0.02 - MarginBottom - lng_PaperSizeHeight * 0.03), CInt(rectPageTitle.Width * 0.75))
        ' The unrotated legend fills the space from just below the chart down to the bottom
        ' margin.
        Dim rectLegend_Landscape As New Rectangle(MarginLeft, CInt(rectChart_Landscape.Bottom + lng_PaperSizeHeight * 0.02), rectPageTitle.Width, CInt(lng_PaperSizeHeight - MarginBottom - rectChart_Landscape.Bottom - lng_PaperSizeHeight * 0.02))
        ' The rotated legend takes the strip left of the chart, minus the gap. In the 100/627
        ' example its y runs from -234 to -100, which is page X 100 to 234.
        Dim rectLegend_Portrait As New Rectangle(CInt(rectPageTitle.Bottom + lng_PaperSizeHeight * 0.02), CInt(-1 * (MarginLeft + rectPageTitle.Width - rectChart_Portrait.Height - lng_PaperSizeHeight * 0.02)), CInt(lng_PaperSizeHeight - MarginTop - rectPageTitle.Height - lng_PaperSizeHeight * 0.02 - MarginBottom - lng_PaperSizeHeight * 0.03), CInt(rectPageTitle.Width - rectChart_Portrait.Height - lng_PaperSizeHeight * 0.02))
        Dim rectChart As New Rectangle
        Dim rectLegend As New Rectangle
        '' *******************************************************************************************
        '' PageTitle
        e.Graphics.FillRectangle(Brush_BackColor, rectPageTitle)
        e.Graphics.DrawRectangle(Pen_Border, rectPageTitle)
        ' The title is centered horizontally between the margins and vertically inside its band,
        ' using the measured string size.
        e.Graphics.DrawString(str_PageTitle, Font_Text, Brush_FontColor, MarginLeft + (lng_PaperSizeWidth - MarginLeft - MarginRight - e.Graphics.MeasureString(str_PageTitle, Font_Text).Width) / 2, MarginTop + (rectPageTitle.Height - e.Graphics.MeasureString(str_PageTitle, Font_Text).Height) / 2)
        '' Chart + Legend
        If GraphicOptions.PrintPortrait = True Then
            '' Chart + Legend (portrait)
            rectChart = rectChart_Landscape
            rectLegend = rectLegend_Landscape
        Else
            '' Chart + Legend (Landscape)
            '' Drehung: Einstellung
            e.Graphics.RotateTransform(90)
            ' PrintPortrait True selects the unrotated rectangles held in the _Landscape
            ' variables; otherwise the rotation set here stays in effect for the border, the
            ' legend and the chart drawn below.
            rectChart = rectChart_Portrait
            rectLegend = rectLegend_Portrait
        End If
        '' Chart border
        e.Graphics.DrawRectangle(Pen_Border, rectChart)
        '' Show chart
        If IsNothing(Sum_NameSubCateg) = False Then
            ' One True flag per subcategory is passed to Print_Legend; the array stays Nothing
            ' when there are no names.
            If UBound(Sum_NameSubCateg, 1) > -1 Then
                For Counter = 0 To UBound(Sum_NameSubCateg, 1)
                    ReDim Preserve b_TabLegend(Counter)
                    b_TabLegend(Counter) = True
                Next
            End If
        End If
        Call Print_Legend(e.Graphics, Sum_NameSubCateg, Sum_AmountSubCateg, b_TabLegend, GraphicOptions.ExpDistrColors, GraphicOptions.ExpShowValues, rectLegend, "Expenses")
        ' ExpChartType selects a pie when True and columns when False, the same as on screen.
        If GraphicOptions.ExpChartType = True Then
            Call Print_PieChart(e.Graphics, Sum_NameSubCateg, Sum_AmountSubCateg, GraphicOptions.ExpShadow, rectChart)
        Else
            Call Print_ColumnChart(e.Graphics, Sum_NameSubCateg, Sum_AmountSubCateg, GraphicOptions.ExpShadow, rectChart)
        End If
        Brush_BackColor.Dispose()
        Brush_FontColor.Dispose()
        Font_Text.Dispose()
        Pen_Border.Dispose()

    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Functions
    ''' </summary>
    Private Sub SetLanguageSubCategEvaluation()
        '' Variables
        Dim TmpCounter As Integer
        '' Settings
        '' Define ToolTip for each button
        Erase ttpButtons
        ' The tooltip array is recreated on every call, as a single ToolTip at index 0, which
        ' serves the print button.
        ReDim ttpButtons(0)
        For TmpCounter = 0 To UBound(ttpButtons, 1)
            ttpButtons(TmpCounter) = New ToolTip
        Next
        '' Change language settings
        Select Case MainOptions.Language
            ' Every language other than Deutsch, Espanol included, gets the English texts in this
            ' method.
            Case Is = "Deutsch"
                '' Define formtext
                Me.Text = "Unterkategorien..." + CategName + " (" + FormEvaluation.StartDate + " bis " + FormEvaluation.EndDate + ")"
                '' Define Label
                lblTotal.Text = "Summe: " + Format(CategTotal, "0.00") + " " + MainOptions.DefCurr.Name
                '' Set tooltip
                ttpButtons(0).SetToolTip(btnPrint, "Drucken...")
                '' Set contextmenu
                cmnChangeColor.Text = "Farbe ändern..."
                cmnResetColor.Text = "Alle Farben zurücksetzen..."
            Case Is = "English"
                '' Define formtext
                Me.Text = "Sub Categories..." + CategName + " (" + FormEvaluation.StartDate + " to " + FormEvaluation.EndDate + ")"
                '' Define Label
                lblTotal.Text = "Total: " + Format(CategTotal, "0.00") + " " + MainOptions.DefCurr.Name
                '' Set tooltip
                ttpButtons(0).SetToolTip(btnPrint, "Print...")
                '' Set contextmenu
                cmnChangeColor.Text = "Change color..."
                cmnResetColor.Text = "Reset all colors..."
            Case Else
                '' Define formtext
                Me.Text = "Sub Categories..." + CategName + " (" + FormEvaluation.StartDate + " to " + FormEvaluation.EndDate + ")"
                '' Define Label
                lblTotal.Text = "Total: " + Format(CategTotal, "0.00") + " " + MainOptions.DefCurr.Name
                '' Set tooltip
                ttpButtons(0).SetToolTip(btnPrint, "Print...")
                '' Set contextmenu
                cmnChangeColor.Text = "Change color..."
                cmnResetColor.Text = "Reset all colors..."
        End Select
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Functions
    ''' </summary>
    Private Sub Update_TableViewCateg(ByVal TableView As DataTable)
        '' Variables, TableViewCateg
        Dim Rcounter As Integer = 0
        ' Copies the category's rows from the chosen evaluation table into TableViewCateg, then
        ' groups them by subcategory into the two sum arrays and totals them into CategTotal.
        Dim CurrRow As DataRow = Nothing
        '' Variables, SumSubCategory
        Dim TotalPercent As Double = 0
        ''' *****************************************************************************************
        '' TableViewCateg
        TableViewCateg = New DataTable
        TableViewCateg.Columns.Add("ID")
        TableViewCateg.Columns.Add("Category")
        TableViewCateg.Columns.Add("Sub category")
        TableViewCateg.Columns.Add("Remarks")
        TableViewCateg.Columns.Add("Date")
        TableViewCateg.Columns.Add("Amount")
        TableViewCateg.Columns.Add("Currency")
        ' The Date and Amount columns are typed, so the grouping step receives dates and numbers
        ' rather than text.
        TableViewCateg.Columns(4).DataType = GetType(Date)
        TableViewCateg.Columns(5).DataType = GetType(Double)
        '' Get data from table with selected category
        If IsNothing(TableView) = False Then
            If TableView.Rows.Count > 0 Then
                For Rcounter = 0 To TableView.Rows.Count - 1
                    ' Rows are matched on column 1 against CategName, and the seven columns are
                    ' copied by position, so the source table must have them in this order.
                    If TableView.Rows(Rcounter).Item(1) = CategName Then
                        CurrRow = TableViewCateg.NewRow
                        CurrRow.Item(0) = TableView.Rows(Rcounter).Item(0)
                        CurrRow.Item(1) = TableView.Rows(Rcounter).Item(1)
                        CurrRow.Item(2) = TableView.Rows(Rcounter).Item(2)
                        CurrRow.Item(3) = TableView.Rows(Rcounter).Item(3)
                        CurrRow.Item(4) = TableView.Rows(Rcounter).Item(4)
                        CurrRow.Item(5) = TableView.Rows(Rcounter).Item(5)
                        CurrRow.Item(6) = TableView.Rows(Rcounter).Item(6)
                        TableViewCateg.Rows.Add(CurrRow)
                    End If
                Next
            End If
        End If
        '' Group dates 'n amounts by subcategory
        Call Group_Category_Percent(TableViewCateg, Sum_NameSubCateg, Sum_AmountSubCateg, FormEvaluation.StartDate, FormEvaluation.EndDate, True)
        '' Sum up
        If IsNothing(Sum_AmountSubCateg) = False Then
            ' Group_Category_Percent is given the filtered table and both sum arrays; the amounts
            ' are then summed. An array with an upper bound of -1 leaves the total at 0.
            If UBound(Sum_AmountSubCateg, 1) >= 0 Then
                For Rcounter = 0 To UBound(Sum_AmountSubCateg, 1)
                    TotalPercent += Sum_AmountSubCateg(Rcounter)
                Next
            End If
            ' CategTotal is replaced only when the amount array is not Nothing.
            CategTotal = TotalPercent
        End If
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Functions
    ''' </summary>
    Private Sub Show_LegendSubCateg(ByVal SumExpSubCategName() As String, ByVal SumExpSubCategAmount() As Double, ByRef GridView As DataGridView)
        '' Create DataTable
        Dim ShowTable As DataTable = New DataTable
        '' Variables
        Dim TotalAbs As Double = 0
        ' Builds the legend table with a spacer row before, between and after the data rows and
        ' binds it to the grid. Column headers are localized, but every later step addresses the
        ' columns by index: 0 spacer, 1 color, 2 name, 3 sum, 4 share.
        Dim CurrRow As DataRow = Nothing
        Dim SpacerRow As DataRow = Nothing
        Dim Rcounter As Integer
        Dim Tcounter As Integer
        '' Create columns
        Select Case MainOptions.Language
            Case Is = "Deutsch"
                ShowTable.Columns.Add("SpacerLeft")
                ShowTable.Columns.Add("Farbe")
                ShowTable.Columns.Add("Kategorie")
                ShowTable.Columns.Add("Summe")
                ShowTable.Columns.Add("Anteil")
            Case Is = "English"
                ShowTable.Columns.Add("SpacerLeft")
                ShowTable.Columns.Add("Color")
                ShowTable.Columns.Add("Category")
                ShowTable.Columns.Add("Total")
                ShowTable.Columns.Add("Share")
            Case Is = "Espanol"
                ShowTable.Columns.Add("SpacerLeft")
                ShowTable.Columns.Add("Color")
                ShowTable.Columns.Add("Categoría")
                ShowTable.Columns.Add("Total")
                ShowTable.Columns.Add("Compartir")
            Case Else
                ShowTable.Columns.Add("SpacerLeft")
                ShowTable.Columns.Add("Color")
                ShowTable.Columns.Add("Category")
                ShowTable.Columns.Add("Total")
                ShowTable.Columns.Add("Share")
        End Select
        '' Add data
        If IsNothing(SumExpSubCategName) = False And IsNothing(SumExpSubCategAmount) = False Then
            ' When the two arrays differ in length, no rows are added and the grid shows only the
            ' columns.
            If UBound(SumExpSubCategName, 1) = UBound(SumExpSubCategAmount, 1) Then
                For Rcounter = 0 To UBound(SumExpSubCategName, 1)
                    ' TotalAbs switches to -1 as soon as any amount is -1 or lower and stays
                    ' there, which turns every share into an error text. Amounts of 30 and 70 give
                    ' a total of 100.
                    If SumExpSubCategAmount(Rcounter) > -1 And TotalAbs > -1 Then TotalAbs += SumExpSubCategAmount(Rcounter) Else TotalAbs = -1
                Next
                '' Add spacer row at the beginning
                SpacerRow = ShowTable.NewRow
                ShowTable.Rows.Add(SpacerRow)
                '' Rows with information
                For Rcounter = 0 To UBound(SumExpSubCategName, 1)
                    CurrRow = ShowTable.NewRow
                    CurrRow.Item(2) = SumExpSubCategName(Rcounter)
                    If SumExpSubCategAmount(Rcounter) > -1 Then
                        CurrRow.Item(3) = Format(SumExpSubCategAmount(Rcounter), "0.00") + " " + MainOptions.DefCurr.Name
                    Else
                        Select Case MainOptions.Language
                            Case Is = "Deutsch"
                                CurrRow.Item(3) = "Fehler"
                            Case Is = "English"
                                CurrRow.Item(3) = "Error"
                            Case Is = "Espanol"
                                CurrRow.Item(3) = "Error"
                            Case Else
                                CurrRow.Item(3) = "Error"
                        End Select
                    End If
                    If SumExpSubCategAmount(Rcounter) > -1 And TotalAbs > -1 Then
                        ' With a total of 100, an amount of 30 shows as "30.0 %"; this branch
                        ' needs both the row amount and the total to be above -1.
                        CurrRow.Item(4) = Format(SumExpSubCategAmount(Rcounter) / TotalAbs * 100, "0.0") + " %"
                    Else
                        Select Case MainOptions.Language
                            Case Is = "Deutsch"
                                CurrRow.Item(4) = "Fehler"
                            Case Is = "English"
                                CurrRow.Item(4) = "Error"
                            Case Is = "Espanol"
                                CurrRow.Item(4) = "Error"
                            Case Else
                                CurrRow.Item(4) = "Error"
                        End Select
                    End If
                    ShowTable.Rows.Add(CurrRow)
                    '' Add spacer row
                    SpacerRow = ShowTable.NewRow
                    ShowTable.Rows.Add(SpacerRow)
                Next
            End If
        End If
        '' Now Bind datasource
        GridView.DataSource = Nothing
        ' The data source is cleared first so that the grid regenerates its columns from the new
        ' table.
        GridView.DataSource = ShowTable
        '' Column Styles
        GridView.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridView.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        '' SortMode
        GridView.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        GridView.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        GridView.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        GridView.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
        GridView.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
        '' Set Column Readonly
        GridView.Columns(0).ReadOnly = True
        GridView.Columns(1).ReadOnly = True
        GridView.Columns(2).ReadOnly = True
        GridView.Columns(3).ReadOnly = True
        GridView.Columns(4).ReadOnly = True
        '' Column width
        If GraphicOptions.ExpChartType = False Then
            '' define column width
            GridView.Columns(0).Width = 5
            GridView.Columns(1).Width = 25
            GridView.Columns(2).Width = 149
            GridView.Columns(3).Width = 90
            ' For column charts, the sum column is removed after its width is set, so the share
            ' column moves to index 3 from here on.
            GridView.Columns(4).Width = 50
            '' Remove unused column
            GridView.Columns.Remove(GridView.Columns(3))
        Else
            '' define column width
            GridView.Columns(0).Width = 5
            GridView.Columns(1).Width = 25
            GridView.Columns(2).Width = 64
            GridView.Columns(3).Width = 85
            GridView.Columns(4).Width = 50
        End If
        '' Add colors
        If GridView.RowCount > 0 Then
            ' Data rows (odd indices) get the next color in their color cell, and Tcounter wraps
            ' to 0 after the last color. Spacer rows (even indices) shrink to 2 pixels and act as
            ' separators.
            Tcounter = 0
            For Rcounter = 0 To GridView.RowCount - 1
                If Rcounter Mod 2 <> 0 Then
                    '' if uneven
                    GridView.Item(1, Rcounter).Style.BackColor = GraphicOptions.ExpDistrColors(Tcounter)
                    If Tcounter < UBound(GraphicOptions.ExpDistrColors, 1) Then
                        Tcounter += 1
                    Else
                        Tcounter = 0
                    End If
                Else
                    '' if even
                    GridView.Rows(Rcounter).Height = 2
                End If
            Next
        End If
        '' Delete selection
        If GridView.RowCount > 0 Then
            ' Clearing the selection leaves no row marked after the rebuild; the SelectionChanged
            ' handler then finds nothing selected and keeps the context menu off.
            For Rcounter = 0 To GridView.RowCount - 1
                GridView.Rows(Rcounter).Selected = False
            Next
        End If
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Functions
    ''' </summary>
    Private Sub Draw_Chart()
        ' Refresh repaints the box in the background color and clears the previous drawing, and
        ' the chart is then drawn straight onto it through CreateGraphics. This drawing is lost on
        ' the next repaint, which is why callers redraw after every change.
        Dim gfxEvalSubCateg As Graphics = Nothing
        picEvalSubCateg.BackColor = GraphicOptions.ExpBackgroundCol
        picEvalSubCateg.Refresh()
        gfxEvalSubCateg = picEvalSubCateg.CreateGraphics
        If GraphicOptions.ExpChartType = True Then
            '' show pie
            FormEvaluation.Draw_PieChart(gfxEvalSubCateg, Sum_NameSubCateg, Sum_AmountSubCateg, picEvalSubCateg, GraphicOptions.ExpShadow)
        Else
            '' show chart
            FormEvaluation.Draw_ColumnChart(gfxEvalSubCateg, Sum_NameSubCateg, Sum_AmountSubCateg, picEvalSubCateg, GraphicOptions.ExpShadow)
        End If
        gfxEvalSubCateg.Dispose()
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Private Functions
    ''' </summary>
    Private Sub Update_StatusBarEvalSubCateg()
        ' The hint text depends on the chart type: True means pie sectors, False means columns.
        If GraphicOptions.ExpChartType = True Then
            Select Case MainOptions.Language
                Case Is = "Deutsch"
                    tslStatus.Text = "Klicken Sie auf einen Bereich im Diagramm um Unterkategorie und Betrag anzuzeigen...Doppelklick um Farbe zu ändern..."
                Case Is = "English"
                    tslStatus.Text = "Click an area in the chart to view sub category and amount...Double-click to change color..."
                Case Else
                    tslStatus.Text = "Click an area in the chart to view sub category and amount...Double-click to change color..."
            End Select
        Else
            Select Case MainOptions.Language
                Case Is = "Deutsch"
                    tslStatus.Text = "Klicken Sie eine Säule um Unterkategorie und Betrag anzuzeigen...Doppelklick um Farbe zu ändern..."
                Case Is = "English"
                    tslStatus.Text = "Click a column to view sub category and amount...Double-click to change color..."
                Case Else
                    tslStatus.Text = "Click a column to view sub category and amount...Double-click to change color..."
            End Select
        End If
    End Sub
    ''' ************************************************************************************************************
    ''' <summary>
    ''' Protected Functions
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Only while RePaint is set does a paint draw the chart, and it clears the flag
        ' afterwards; all later redraws come from explicit Draw_Chart calls.
        If RePaint = True Then
            Call Draw_Chart()
            RePaint = False
        End If
    End Sub
End Class
