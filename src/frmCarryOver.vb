''' <summary>
''' Shows the user the income and fixed-expense entries that are due to be carried over, and writes
''' the ones the user keeps into the income and fixed-expense tables. On load, the form sets its
''' texts and tooltip for the chosen language, then fills a grid from the current carry-over tables
''' with every row checked. Only the checkbox column can be edited, and the select button toggles
''' all rows at once. OK copies the checked rows and, while carrying over stays on, removes
''' unchecked rows from their carry-over tables. Both OK and Cancel switch automatic carry over off
''' when the keep-on checkbox is cleared.
''' </summary>
Public Class frmCarryOver

    ''' <summary>
    ''' In-memory table bound to dgvCarryOver, with the columns type, carry-over flag, category, sub
    ''' category, remarks, date, amount and currency; it is rebuilt on every load.
    ''' </summary>
    Private TempTableCarryOverIncExpFixCurr As DataTable
    ''' <summary>
    ''' Holds one tooltip, for btnSelect; it is created in SetLanguageCarryOver and must exist
    ''' before btnSelect_Click runs.
    ''' </summary>
    Private ttpButtons() As ToolTip
    ''' <summary>
    ''' Tracks which way the next click on btnSelect goes: False means the next click unchecks every
    ''' row, True means it checks them.
    ''' </summary>
    Private SelectAll As Boolean

    'Procedure, which starts, when the form is loaded
    Private Sub frmCarryOver_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Subroutine to set the language of the form
        Call SetLanguageCarryOver()

        'Mark the checkbox for keep on carrying over automatically as default
        Me.chkContCarryOver.Checked = True

        'Set the SelectAll checkbox to false
        Me.btnSelect.BackgroundImage = My.Resources.deselect_all
        ' Every row starts checked, so the first click must uncheck; the deselect image and a
        ' False flag advertise that.
        Me.SelectAll = False

        'Subroutine to show the Table tabCarryOver, which holds entries carried over automatically to the User
        Call Show_Table_CarryOverCurrent()

    End Sub

    'Function to select/deselect all rows
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click

        'Define local variables
        Dim bo_Selected As Boolean = True
        Dim i_count As Integer = 0

        'Proceed only, if there is at least one entry in the datagridview carry over
        If Me.dgvCarryOver.RowCount > 0 Then

            ' The image and tooltip set in each branch describe the next click, not the current
            ' state. After a click that unchecks all rows, the tooltip reads "Select all...".
            If Me.SelectAll Then
                Me.SelectAll = False
                Me.btnSelect.BackgroundImage = My.Resources.deselect_all
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Me.ttpButtons(0).SetToolTip(Me.btnSelect, "Alle de-selektieren...")
                    Case "English"
                        Me.ttpButtons(0).SetToolTip(Me.btnSelect, "De-select all...")
                    Case Else
                        Me.ttpButtons(0).SetToolTip(Me.btnSelect, "De-select all...")
                End Select
                ' The flag was True, meaning the rows were last unchecked, so this click checks
                ' every row again.
                bo_Selected = True
            Else
                Me.SelectAll = True
                Select Case MainOptions.Language
                    Case "Deutsch"
                        Me.ttpButtons(0).SetToolTip(Me.btnSelect, "Alle selektieren...")
                    Case "English"
                        Me.ttpButtons(0).SetToolTip(Me.btnSelect, "Select all...")
                    Case Else
                        Me.ttpButtons(0).SetToolTip(Me.btnSelect, "Select all...")
                End Select
                Me.btnSelect.BackgroundImage = My.Resources.select_all
                ' The flag was False, meaning the rows are still checked, so this click unchecks
                ' every row.
                bo_Selected = False
            End If

            If Me.dgvCarryOver.RowCount > 0 Then
                ' Column 1 is the Boolean carry-over column, so writing True or False here ticks
                ' or clears each row's checkbox directly.
                For i_count = 0 To Me.dgvCarryOver.RowCount - 1
                    Me.dgvCarryOver.Item(1, i_count).Value = bo_Selected
                Next
            End If

        End If

    End Sub


    ''' <summary>
    ''' Closes without copying any entry into the income or fixed-expense tables; only the keep-on
    ''' choice is applied.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        'If the user unchecks the checkbox "Keep on carrying over automatically", then both, income and fixed expenses will not be carried over automatically
        If Me.chkContCarryOver.Checked = False Then
            ' Clearing the checkbox turns off both automatic carry-over options together, even if
            ' only one of them was set.
            MainOptions.CarryOverInc = False
            MainOptions.CarryOverExpFix = False
        End If


        Me.Close()

    End Sub


    ''' <summary>
    ''' Applies the user's choices row by row, then closes the form. Column 0 holds the type short
    ''' text and column 1 the carry-over checkbox.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        'Define local variables
        Dim i_count As Integer
        Dim i_count_1 As Integer
        Dim row As DataRow = Nothing

        'If the selected checkbox "Keep on carrying over automatically" is unchecked, then no entries will be carried over in the future automatically!
        If Me.chkContCarryOver.Checked = False Then
            MainOptions.CarryOverInc = False
            MainOptions.CarryOverExpFix = False
        End If

        'Go through the datagridview dgvCarryOver and carry over the checked entries....
        If Me.dgvCarryOver.Rows.Count > 0 Then
            ' Each grid row is either copied, removed from its carry-over table, or left as it is.
            ' A row is left as it is only when it is unchecked and the keep-on checkbox is
            ' cleared.
            For i_count = 0 To Me.dgvCarryOver.Rows.Count - 1

                ' A checked row is copied into the income or fixed-expense records; while
                ' carrying over goes on, an unchecked row is removed from its carry-over table,
                ' so it stops recurring.
                If Me.dgvCarryOver.Item(1, i_count).Value = True Then
                    'Pick up income to be carried over
                    If Me.dgvCarryOver.Item(0, i_count).Value = "Inc" Or
                            Me.dgvCarryOver.Item(0, i_count).Value = "Ein" Then
                        row = TableIncome.NewRow
                        If IsNothing(TableIncome) = False Then
                            If TableIncome.Rows.Count > 0 Then
                                ' The new key is the key of the last row plus one. For example, if
                                ' the last income row has 41 in column 0, the new row gets 42; an
                                ' empty table starts at 0.
                                row(0) = TableIncome.Rows(TableIncome.Rows.Count - 1)(0) + 1
                            Else
                                row(0) = 0
                            End If
                        Else
                            row(0) = 0
                        End If
                        ' Grid columns 2 to 7 (category, sub category, remarks, date, amount,
                        ' currency) map one-to-one onto table columns 1 to 6, so the two layouts
                        ' must stay in step.
                        row(1) = Me.dgvCarryOver.Item(2, i_count).Value
                        row(2) = Me.dgvCarryOver.Item(3, i_count).Value
                        row(3) = Me.dgvCarryOver.Item(4, i_count).Value
                        row(4) = Me.dgvCarryOver.Item(5, i_count).Value
                        row(5) = Me.dgvCarryOver.Item(6, i_count).Value
                        row(6) = Me.dgvCarryOver.Item(7, i_count).Value

                        TableIncome.Rows.Add(row)

                    Else

                        'Pick up fixed expenses to be carried over
                        row = TableExpFix.NewRow
                        If IsNothing(TableExpFix) = False Then
                            If TableExpFix.Rows.Count > 0 Then
                                ' Same key rule as for income: the last fixed-expense key plus
                                ' one, or 0 when the table has no rows.
                                row(0) = TableExpFix.Rows(TableExpFix.Rows.Count - 1)(0) + 1
                            Else
                                row(0) = 0
                            End If
                        Else
                            row(0) = 0
                        End If
                        row(1) = Me.dgvCarryOver.Item(2, i_count).Value
                        row(2) = Me.dgvCarryOver.Item(3, i_count).Value
                        row(3) = Me.dgvCarryOver.Item(4, i_count).Value
                        row(4) = Me.dgvCarryOver.Item(5, i_count).Value
                        row(5) = Me.dgvCarryOver.Item(6, i_count).Value
                        row(6) = Me.dgvCarryOver.Item(7, i_count).Value

                        TableExpFix.Rows.Add(row)

                    End If

                ElseIf Me.chkContCarryOver.Checked Then
                    'Exclude fixed expenses and income from the carry over automatic table
                    If Me.dgvCarryOver.Item(0, i_count).Value = "Inc" Or
                            Me.dgvCarryOver.Item(0, i_count).Value = "Ein" Then
                        ' An unchecked income row is matched against the stored carry-over entries
                        ' so that it is not offered again on later carry overs.
                        If IsNothing(TableCarryOverIncome) = False Then
                            If TableCarryOverIncome.Rows.Count > 0 Then
                                For i_count_1 = 0 To TableCarryOverIncome.Rows.Count - 1
                                    ' A match needs the same category, sub category, amount and
                                    ' currency. Remarks and date are not compared, so entries that
                                    ' differ only in those are treated as the same.
                                    If TableCarryOverIncome.Rows(i_count_1)(0) = Me.dgvCarryOver.Item(2, i_count).Value And
                                        TableCarryOverIncome.Rows(i_count_1)(1) = Me.dgvCarryOver.Item(3, i_count).Value And
                                        TableCarryOverIncome.Rows(i_count_1)(4) = Me.dgvCarryOver.Item(6, i_count).Value And
                                        TableCarryOverIncome.Rows(i_count_1)(5) = Me.dgvCarryOver.Item(7, i_count).Value Then
                                        TableCarryOverIncome.Rows.RemoveAt(i_count_1)
                                        ' Only the first matching entry is removed. Stopping here
                                        ' also keeps the loop from indexing past the table, which
                                        ' is now one row shorter.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Else
                        ' Same removal for an unchecked fixed-expense row, using the same
                        ' four-field match against TableCarryOverExpFix.
                        If IsNothing(TableCarryOverExpFix) = False Then
                            If TableCarryOverExpFix.Rows.Count > 0 Then
                                For i_count_1 = 0 To TableCarryOverExpFix.Rows.Count - 1
                                    If TableCarryOverExpFix.Rows(i_count_1)(0) = Me.dgvCarryOver.Item(2, i_count).Value And
                                            TableCarryOverExpFix.Rows(i_count_1)(1) = Me.dgvCarryOver.Item(3, i_count).Value And
                                            TableCarryOverExpFix.Rows(i_count_1)(4) = Me.dgvCarryOver.Item(6, i_count).Value And
                                            TableCarryOverExpFix.Rows(i_count_1)(5) = Me.dgvCarryOver.Item(7, i_count).Value Then
                                        TableCarryOverExpFix.Rows.RemoveAt(i_count_1)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If

                End If

            Next
        End If

        ' The form closes even if nothing was checked, so an all-unchecked grid with carrying over
        ' kept on clears every matched entry and copies none.
        Me.Close()

    End Sub


    'Function to set the language of the form
    Private Sub SetLanguageCarryOver()

        'Define local variables 
        Dim i_count As Integer

        'Set the size of the array with the tooltips
        ReDim Me.ttpButtons(0)
        ' ReDim with an upper bound of 0 gives an array of exactly one element, so this loop
        ' creates a single tooltip.
        For i_count = 0 To UBound(Me.ttpButtons)
            Me.ttpButtons(i_count) = New ToolTip
        Next

        'Define the language of each item on the screen
        Select Case MainOptions.Language

            'German language
            Case "Deutsch"

                ' The initial tooltip offers to de-select, which matches the grid starting with
                ' every row checked.
                Me.ttpButtons(0).SetToolTip(Me.btnSelect, "Alle de-selektieren...")
                Me.Text = "Automatische Übernahme..."
                Me.lblMessage.Text = "...Sie haben die Option gewӓhlt Einnahmen und/oder fixe Ausgaben automatisch in definierten Zeitabstӓnden zu übernehmen." & vbLf &
                    "Folgende Eintrӓge werden übernommen...(nicht zutreffendes bitte abwӓhlen)"
                Me.chkContCarryOver.Text = "Einnahmen und fixe Ausgaben auch weiterhin automatisch übernehmen..."
                Me.btnCancel.Text = "Abbrechen"

                'English language
            Case "English"

                Me.ttpButtons(0).SetToolTip(Me.btnSelect, "De-select all...")
                Me.Text = "Automatic carry over..."
                Me.chkContCarryOver.Text = "Keep on carrying over income and/or fixed expenses in the future..."
                Me.lblMessage.Text = "...You have chosen the option to carry over income and fixed expenses automatically in defined time spans." & vbLf &
                    "The following items will be carried over...(de-select items you do not want to carry over)"
                Me.btnCancel.Text = "Cancel"

            ' Any language other than German or English uses the English texts.
            Case Else

                Me.ttpButtons(0).SetToolTip(Me.btnSelect, "De-select all...")
                Me.Text = "Automatic carry over..."
                Me.lblMessage.Text = "...You have chosen the option to carry over income and fixed expenses automatically in defined time spans." & vbLf &
                    "The following items will be carried over...(de-select items you do not want to carry over)"
                Me.chkContCarryOver.Text = "Keep on carrying over income and/or fixed expenses in the future..."
                Me.btnCancel.Text = "Cancel"

        End Select

    End Sub


    'Subroutine to show the option to carry over automatically table tabCarryOver to the form
    Private Sub Show_Table_CarryOverCurrent()

        'Definiton of local variables
        Dim row As DataRow = Nothing
        ' The short type texts are written into column 0, and btnOK_Click later reads them back to
        ' tell income from fixed expenses.
        Dim s_ShortTextInc As String
        Dim s_ShortTextExp As String
        Dim i_count As Integer = 0

        'Instantiation of necessary variables
        TempTableCarryOverIncExpFixCurr = New DataTable

        'Check language and set the columns for the data table accordingly
        Select Case MainOptions.Language

            'German language
            Case "Deutsch"
                ' Column headers follow the language, but every other method addresses the columns
                ' by position, so the order of these Add calls matters.
                TempTableCarryOverIncExpFixCurr.Columns.Add("Typ")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Übernehmen")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Kategorie")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Unterkategorie")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Bemerkungen")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Datum")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Betrag")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Wӓhrung")
                ' The German fixed-expense text "Ausg" is not checked anywhere, so it reaches the
                ' fixed-expense branch in btnOK_Click only as the non-income case.
                s_ShortTextInc = "Ein"
                s_ShortTextExp = "Ausg"

                'English language
            Case "English"
                TempTableCarryOverIncExpFixCurr.Columns.Add("Type")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Carry-over")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Category")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Sub category")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Remarks")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Date")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Amount")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Currency")
                s_ShortTextInc = "Inc"
                s_ShortTextExp = "Exp"

            Case Else   'English language
                TempTableCarryOverIncExpFixCurr.Columns.Add("Type")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Carry-over")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Category")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Sub category")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Remarks")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Date")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Amount")
                TempTableCarryOverIncExpFixCurr.Columns.Add("Currency")
                s_ShortTextInc = "Inc"
                s_ShortTextExp = "Exp"
        End Select

        ' Columns added without a type default to String. Typing column 1 as Boolean lets the grid
        ' show it as a checkbox, and typing date and amount keeps sorting and formatting numeric.
        Me.TempTableCarryOverIncExpFixCurr.Columns(1).DataType = GetType(Boolean)
        Me.TempTableCarryOverIncExpFixCurr.Columns(5).DataType = GetType(DateTime)
        Me.TempTableCarryOverIncExpFixCurr.Columns(6).DataType = GetType(Double)

        'Pick up income entries for which the carry over option was selected
        If IsNothing(TableCarryOverIncCurrent) = False Then
            ' Each income carry-over entry becomes one grid row, checked by default, so the user
            ' has to opt out rather than opt in.
            If TableCarryOverIncCurrent.Rows.Count > 0 Then
                For i_count = 0 To TableCarryOverIncCurrent.Rows.Count - 1
                    row = TempTableCarryOverIncExpFixCurr.NewRow
                    row(0) = s_ShortTextInc
                    row(1) = True
                    ' Source columns 0 to 5 are converted and shifted two places right, leaving
                    ' columns 0 and 1 for the type and the checkbox.
                    row(2) = CStr(TableCarryOverIncCurrent.Rows(i_count)(0))
                    row(3) = CStr(TableCarryOverIncCurrent.Rows(i_count)(1))
                    row(4) = CStr(TableCarryOverIncCurrent.Rows(i_count)(2))
                    row(5) = CDate(TableCarryOverIncCurrent.Rows(i_count)(3))
                    row(6) = CDbl(TableCarryOverIncCurrent.Rows(i_count)(4))
                    row(7) = CStr(TableCarryOverIncCurrent.Rows(i_count)(5))
                    TempTableCarryOverIncExpFixCurr.Rows.Add(row)
                Next
            End If
        End If

        'Pick up entries for fixed expenses, for which the carry over option was selected
        If IsNothing(TableCarryOverExpFixCurrent) = False Then
            ' Fixed expenses are appended after all income rows, so the grid lists income first.
            If TableCarryOverExpFixCurrent.Rows.Count > 0 Then
                For i_count = 0 To TableCarryOverExpFixCurrent.Rows.Count - 1
                    row = TempTableCarryOverIncExpFixCurr.NewRow
                    row(0) = s_ShortTextExp
                    row(1) = True
                    row(2) = CStr(TableCarryOverExpFixCurrent.Rows(i_count)(0))
                    row(3) = CStr(TableCarryOverExpFixCurrent.Rows(i_count)(1))
                    row(4) = CStr(TableCarryOverExpFixCurrent.Rows(i_count)(2))
                    row(5) = CDate(TableCarryOverExpFixCurrent.Rows(i_count)(3))
                    row(6) = CDbl(TableCarryOverExpFixCurrent.Rows(i_count)(4))
                    row(7) = CStr(TableCarryOverExpFixCurrent.Rows(i_count)(5))
                    TempTableCarryOverIncExpFixCurr.Rows.Add(row)
                Next
            End If
        End If

        'Set the datasource
        Me.dgvCarryOver.DataSource = Me.TempTableCarryOverIncExpFixCurr

        'Setting of the width of the columns
        If MainOptions.Remarks = True Then
            ' With remarks shown, the three text columns share 255 pixels at 85 each. Without
            ' remarks, the remarks column is hidden and the other two widen to 125 each, taking
            ' 250.
            Me.dgvCarryOver.Columns(4).Visible = True
            Me.dgvCarryOver.Columns(2).Width = 85
            Me.dgvCarryOver.Columns(3).Width = 85
            Me.dgvCarryOver.Columns(4).Width = 85
        Else
            Me.dgvCarryOver.Columns(4).Visible = False
            Me.dgvCarryOver.Columns(2).Width = 125
            Me.dgvCarryOver.Columns(3).Width = 125
            Me.dgvCarryOver.Columns(4).Width = 5
        End If

        ' The remaining columns have the same widths whether or not remarks are shown.
        Me.dgvCarryOver.Columns(0).Width = 50
        Me.dgvCarryOver.Columns(1).Width = 70
        Me.dgvCarryOver.Columns(5).Width = 70
        Me.dgvCarryOver.Columns(6).Width = 60
        Me.dgvCarryOver.Columns(7).Width = 60

        'Setting the status of the columns (ReadOnly)
        Me.dgvCarryOver.Columns(0).ReadOnly = True
        ' Only the carry-over checkbox is editable, so the values copied in btnOK_Click are always
        ' the ones loaded from the carry-over tables.
        Me.dgvCarryOver.Columns(1).ReadOnly = False
        Me.dgvCarryOver.Columns(2).ReadOnly = True
        Me.dgvCarryOver.Columns(3).ReadOnly = True
        Me.dgvCarryOver.Columns(4).ReadOnly = True
        Me.dgvCarryOver.Columns(5).ReadOnly = True
        Me.dgvCarryOver.Columns(6).ReadOnly = True
        Me.dgvCarryOver.Columns(7).ReadOnly = True

        'Setting the cell style of the amount and currency columns
        Me.dgvCarryOver.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Amounts show with two decimals, so an amount of 12.5 appears as 12.50.
        Me.dgvCarryOver.Columns(6).DefaultCellStyle.Format = "0.00"
        Me.dgvCarryOver.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

End Class
