' A four-function calculator window with percent, sign toggling and decimal entry, driven by
' button clicks and by typed keys that KeyPress_Anywhere routes to the same click handlers. The
' display label is both the input buffer and the output: DisplayValue parses it, while Value_1
' (running result), Value_2 (pending operand), Operator and OperatorNext hold the pending
' calculation. The flags OperatorClick, IsEqualClick and PercentClick record what the last key
' was, so the next digit starts a new number instead of extending the shown one. Pressing a second
' operator calls Calculate, which applies the pending operator and then promotes the queued one,
' giving left-to-right chaining without precedence. Window position and size come from shared
' settings at load and are written back on close, and the Resize handler lays out the button grid
' in proportion to the client area.
Option Explicit On

Public Class frmCalculator
    ''' <summary>
    ''' Rebuilt by SetLanguageCalculator with a single element, which carries the tooltip for the
    ''' resize grip.
    ''' </summary>
    Dim ttpButtons() As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Running result and left operand; Calculate writes its result here, and a percent pressed
    ''' with no operator stores the fraction here.
    ''' </summary>
    Dim Value_1 As Single = 0
    ''' <summary>
    ''' Right operand, read from the display or set by a percent; Calculate resets it to 0 after
    ''' each use.
    ''' </summary>
    Dim Value_2 As Single = 0
    ''' <summary>
    ''' Pending operator: "Add", "Subtr", "Mult", "Div", or "" when none is pending.
    ''' </summary>
    Dim [Operator] As String = ""
    ''' <summary>
    ''' Operator pressed while another was pending; Calculate moves it into Operator, and Enter
    ''' leaves it "" so the chain ends.
    ''' </summary>
    Dim OperatorNext As String = ""
    ''' <summary>
    ''' True just after an operator key: further operator presses are ignored and the next digit
    ''' replaces the display.
    ''' </summary>
    Dim OperatorClick As Boolean = False
    ''' <summary>
    ''' True after Enter produced a result, so the next digit or point starts a new number.
    ''' </summary>
    Dim IsEqualClick As Boolean = False
    ''' <summary>
    ''' True after percent: the computed value already sits in Value_1 or Value_2, so the next
    ''' operator or Enter must not re-read the display.
    ''' </summary>
    Dim PercentClick As Boolean = False
    ''' <summary>
    ''' Current culture's number format, used for the decimal separator; CSng in DisplayValue also
    ''' parses with the current culture, so entry and parsing agree.
    ''' </summary>
    Dim DecSeperator As System.Globalization.NumberFormatInfo = System.Globalization.NumberFormatInfo.CurrentInfo
    ''' <summary>
    ''' Last font created by Resize, kept so it can be disposed once every control has moved to its
    ''' replacement.
    ''' </summary>
    Dim ResizeFont As System.Drawing.Font = Nothing

    Private Sub frmCalculator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Re-enabled in FormClosed, so the main window cannot open a second calculator while this
        ' one is open.
        FormMain.btnCalc.Enabled = False 'deactivates the Calculator-Button
        SetLanguageCalculator()
        lblResult.Text = "0"

        ' The saved position is restored only when X times 1.1 is still inside the working area;
        ' e.g. with a working width of 1920 and X = 1800, 1980 is not less than 1920, so the
        ' window opens at 200,200 instead. The saved size is applied in both branches.
        If CalcPosX * 1.1 < My.Computer.Screen.WorkingArea.Size.Width Then
            Me.Location = New System.Drawing.Point(CalcPosX, CalcPosY)
            Me.Width = CalcWidth
            Me.Height = CalcHeight
        Else
            Me.Location = New System.Drawing.Point(200, 200)
            Me.Width = CalcWidth
            Me.Height = CalcHeight
        End If
    End Sub

    ''' <summary>
    ''' Stores the geometry back into the shared settings that Load reads the next time the window
    ''' opens.
    ''' </summary>
    Private Sub frmCalculator_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        CalcPosX = Me.Location.X
        CalcPosY = Me.Location.Y
        CalcWidth = Me.Width
        CalcHeight = Me.Height
        FormMain.btnCalc.Enabled = True 'activates the Calculator-Button again
    End Sub

    ''' <summary>
    ''' Dims the window to half opacity while it is not active; Activated restores full opacity. Any
    ''' exception from setting Opacity is swallowed.
    ''' </summary>
    Private Sub frmCalculator_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        Try
            Me.Opacity = 0.5
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmCalculator_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Me.Opacity = 1
    End Sub

    ''' <summary>
    ''' Lays everything out from the client size: the display spans the width minus 12px margins,
    ''' and each button is one fifth of the display width. For a display 300 wide, buttons are 60
    ''' wide, the free span is 240, the middle columns start 80 and 160 in, and the right column
    ''' ends flush with the display.
    ''' </summary>
    Private Sub frmCalculator_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim space1 As Single = 12
        Dim space2 As Single = 12
        Dim space3 As Single = 12
        lblResult.Left = space1
        lblResult.Width = Me.ClientSize.Width - space1 - space2
        lblResult.Height = 0.09142857142857143 * Me.ClientSize.Height
        btnCE.Width = 0.2 * lblResult.Width
        btnPerc.Width = btnCE.Width
        btnDiv.Width = btnCE.Width
        btnMult.Width = btnCE.Width
        btn7.Width = btnCE.Width
        btn8.Width = btnCE.Width
        btn9.Width = btnCE.Width
        btnMin.Width = btnCE.Width
        btn4.Width = btnCE.Width
        btn5.Width = btnCE.Width
        btn6.Width = btnCE.Width
        btnPlus.Width = btnCE.Width
        btn1.Width = btnCE.Width
        btn2.Width = btnCE.Width
        btn3.Width = btnCE.Width
        btnEnter.Width = btnCE.Width
        btn0.Width = btnCE.Width
        btnPoint.Width = btnCE.Width
        btnSign.Width = btnCE.Width

        ' The right column (multiply, minus, plus, enter) is right-aligned to the display's right
        ' edge.
        btnMult.Left = lblResult.Right - btnMult.Width
        btnMin.Left = btnMult.Left
        btnPlus.Left = btnMult.Left
        btnEnter.Left = btnMult.Left

        ' The two middle columns sit at one third and two thirds of the span left after
        ' subtracting one button width.
        btnPerc.Left = lblResult.Left + (lblResult.Width - btnCE.Width) / 3
        btnDiv.Left = lblResult.Left + 2 * (lblResult.Width - btnCE.Width) / 3
        btn8.Left = btnPerc.Left
        btn9.Left = btnDiv.Left
        btn5.Left = btnPerc.Left
        btn6.Left = btnDiv.Left
        btn2.Left = btnPerc.Left
        btn3.Left = btnDiv.Left
        btnPoint.Left = btnPerc.Left
        btnSign.Left = btnDiv.Left

        ' Button height is a fixed fraction of the space between the display bottom and the bottom
        ' margin.
        btnCE.Height = 0.1471698113207547 * (Me.ClientSize.Height - lblResult.Bottom - space3)
        btnPerc.Height = btnCE.Height
        btnDiv.Height = btnCE.Height
        btnMult.Height = btnCE.Height
        btn7.Height = btnCE.Height
        btn8.Height = btnCE.Height
        btn9.Height = btnCE.Height
        btnMin.Height = btnCE.Height
        btn4.Height = btnCE.Height
        btn5.Height = btnCE.Height
        btn6.Height = btnCE.Height
        btnPlus.Height = btnCE.Height
        btn1.Height = btnCE.Height
        btn2.Height = btnCE.Height
        btn3.Height = btnCE.Height
        btn0.Height = btnCE.Height
        btnPoint.Height = btnCE.Height
        btnSign.Height = btnCE.Height

        ' The bottom row is anchored 12px above the client bottom; every other row is placed
        ' relative to it.
        btn0.Top = Me.ClientSize.Height - space3 - btn0.Height
        btnPoint.Top = btn0.Top
        btnSign.Top = btn0.Top

        ' Row pitch is one fifth of the distance from the display bottom to btn0's bottom, and
        ' each row's bottom lands on a pitch step. With that distance 250, the pitch is 50, so the
        ' top row ends 50 below the display and btn0 ends 250 below it.
        btnCE.Top = lblResult.Bottom + 0.2 * (btn0.Bottom - lblResult.Bottom) - btnCE.Height
        btnPerc.Top = btnCE.Top
        btnDiv.Top = btnCE.Top
        btnMult.Top = btnCE.Top
        btn7.Top = btnCE.Top + 0.2 * (btn0.Bottom - lblResult.Bottom)
        btn8.Top = btn7.Top
        btn9.Top = btn7.Top
        btnMin.Top = btn7.Top
        btn4.Top = btn7.Top + 0.2 * (btn0.Bottom - lblResult.Bottom)
        btn5.Top = btn4.Top
        btn6.Top = btn4.Top
        btnPlus.Top = btn4.Top
        btn1.Top = btn4.Top + 0.2 * (btn0.Bottom - lblResult.Bottom)
        btn2.Top = btn1.Top
        btn3.Top = btn1.Top
        btnEnter.Top = btn1.Top
        ' Enter spans two rows, from the top of the 1-2-3 row down to the bottom of the 0 row; it
        ' is left out of the height loop above for that reason.
        btnEnter.Height = btn0.Bottom - btnEnter.Top

        ' Pins the resize grip panel to the bottom-right corner of the client area.
        pnlReSize.Left = Me.ClientSize.Width - pnlReSize.Width
        pnlReSize.Top = Me.ClientSize.Height - pnlReSize.Height

        ' A Font cannot be created with a size of zero or less, so the font update is skipped when
        ' the display has no height.
        If lblResult.Height <= 0 Then Exit Sub
        ' Em size is 0.28125 of the display height; a 64px display gives an 18-point font, shared
        ' by the display and every button.
        Dim InitialFontSize As New System.Drawing.Font(lblResult.Font.Name, 0.28125 * lblResult.Height)
        lblResult.Font = InitialFontSize
        btnCE.Font = InitialFontSize
        btnPerc.Font = InitialFontSize
        btnDiv.Font = InitialFontSize
        btnMult.Font = InitialFontSize
        btn7.Font = InitialFontSize
        btn8.Font = InitialFontSize
        btn9.Font = InitialFontSize
        btnMin.Font = InitialFontSize
        btn4.Font = InitialFontSize
        btn5.Font = InitialFontSize
        btn6.Font = InitialFontSize
        btnPlus.Font = InitialFontSize
        btn1.Font = InitialFontSize
        btn2.Font = InitialFontSize
        btn3.Font = InitialFontSize
        btnEnter.Font = InitialFontSize
        btn0.Font = InitialFontSize
        btnPoint.Font = InitialFontSize
        btnSign.Font = InitialFontSize
        ' The previous font is disposed only after all controls have switched to the new one.
        If ResizeFont IsNot Nothing Then ResizeFont.Dispose()
        ResizeFont = InitialFontSize
    End Sub

    ''' <summary>
    ''' Clears the display, the running value, both operators and all three flags; Value_2 is left
    ''' as is, but a later operator or Enter reassigns it before use.
    ''' </summary>
    Private Sub btnCE_Click(sender As Object, e As EventArgs) Handles btnCE.Click
        Value_1 = 0
        lblResult.Text = "0"
        [Operator] = ""
        OperatorNext = ""
        OperatorClick = False
        IsEqualClick = False
        PercentClick = False
    End Sub

    Private Sub btn0_Click(sender As Object, e As EventArgs) Handles btn0.Click
        ClickNumber("0")
    End Sub

    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        ClickNumber("1")
    End Sub

    Private Sub btn2_Click(sender As Object, e As EventArgs) Handles btn2.Click
        ClickNumber("2")
    End Sub

    Private Sub btn3_Click(sender As Object, e As EventArgs) Handles btn3.Click
        ClickNumber("3")
    End Sub

    Private Sub btn4_Click(sender As Object, e As EventArgs) Handles btn4.Click
        ClickNumber("4")
    End Sub

    Private Sub btn5_Click(sender As Object, e As EventArgs) Handles btn5.Click
        ClickNumber("5")
    End Sub

    Private Sub btn6_Click(sender As Object, e As EventArgs) Handles btn6.Click
        ClickNumber("6")
    End Sub

    Private Sub btn7_Click(sender As Object, e As EventArgs) Handles btn7.Click
        ClickNumber("7")
    End Sub

    Private Sub btn8_Click(sender As Object, e As EventArgs) Handles btn8.Click
        ClickNumber("8")
    End Sub

    Private Sub btn9_Click(sender As Object, e As EventArgs) Handles btn9.Click
        ClickNumber("9")
    End Sub

    Private Sub btnPoint_Click(sender As Object, e As EventArgs) Handles btnPoint.Click
        ' A point that starts a new number, or that follows a lone "0", yields "0" plus the
        ' separator; otherwise the separator is appended, and lblResult_TextChanged drops any
        ' duplicate.
        If OperatorClick = True Or IsEqualClick = True Or PercentClick = True Or lblResult.Text = "0" Then
            lblResult.Text = "0" & DecSeperator.NumberDecimalSeparator
            OperatorClick = False
            IsEqualClick = False
            PercentClick = False
        ElseIf OperatorClick = False And IsEqualClick = False And PercentClick = False Then
            lblResult.Text = lblResult.Text & DecSeperator.NumberDecimalSeparator
        End If
    End Sub

    Private Sub btnSign_Click(sender As Object, e As EventArgs) Handles btnSign.Click
        ' On "0", or right after an operator, the display becomes a lone "-". ClickNumber then
        ' appends digits to it (it is not "0"), giving e.g. "-5", and DisplayValue reads a lone
        ' "-" as 0.
        If lblResult.Text = "0" Or OperatorClick = True Then
            lblResult.Text = "-"
            OperatorClick = False
        Else
            ' Otherwise toggles a leading minus; after Enter this negates the shown result, and
            ' the next digit still replaces it because IsEqualClick stays set.
            If lblResult.Text.Length > 0 Then
                If lblResult.Text.Substring(0, 1) = "-" Then
                    lblResult.Text = lblResult.Text.Substring(1, lblResult.Text.Length - 1)
                Else
                    lblResult.Text = "-" & lblResult.Text
                End If
            Else
                lblResult.Text = "-"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the first decimal separator and removes every later one, so "1.2." becomes "1.2".
    ''' Each removal sets Text and re-enters this handler, which rescans the shortened text; the
    ''' outer loop then continues with the same index on the shorter string.
    ''' </summary>
    Private Sub lblResult_TextChanged(sender As Object, e As EventArgs) Handles lblResult.TextChanged
        If lblResult.Text <> "" Then
            Dim i As Integer = 0
            Dim Character As String
            Dim SeparatorFound As Boolean = False
            While i < lblResult.Text.Length
                Character = lblResult.Text.Substring(i, 1)
                Select Case Character
                    Case DecSeperator.NumberDecimalSeparator
                        If Not SeparatorFound Then
                            i += 1
                            SeparatorFound = True
                        Else
                            lblResult.Text = lblResult.Text.Remove(i, 1)
                        End If
                    Case Else
                        i += 1
                End Select
            End While
        End If
    End Sub

    ''' <summary>
    ''' Ignored right after another operator, so repeated presses neither calculate nor replace the
    ''' pending operator. The first operator stores the display, or shows the percent value already
    ''' in Value_1; a later one takes the right operand and calculates. E.g. 2 + 3 + makes Calculate
    ''' show 5 with Add pending again.
    ''' </summary>
    Private Sub btnPlus_Click(sender As Object, e As EventArgs) Handles btnPlus.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                If PercentClick = False Then
                    Value_1 = DisplayValue()
                Else
                    lblResult.Text = Value_1
                    PercentClick = False
                End If
                [Operator] = "Add"
            Else
                If PercentClick = False Then
                    Value_2 = DisplayValue()
                Else
                    PercentClick = False
                End If
                OperatorNext = "Add"
                Calculate()
            End If
            OperatorClick = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnPlus_Click, queuing subtraction.
    ''' </summary>
    Private Sub btnMin_Click(sender As Object, e As EventArgs) Handles btnMin.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                If PercentClick = False Then
                    Value_1 = DisplayValue()
                Else
                    lblResult.Text = Value_1
                    PercentClick = False
                End If
                [Operator] = "Subtr"
            Else
                If PercentClick = False Then
                    Value_2 = DisplayValue()
                Else
                    PercentClick = False
                End If
                OperatorNext = "Subtr"
                Calculate()
            End If
            OperatorClick = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnPlus_Click, queuing multiplication.
    ''' </summary>
    Private Sub btnMult_Click(sender As Object, e As EventArgs) Handles btnMult.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                If PercentClick = False Then
                    Value_1 = DisplayValue()
                Else
                    lblResult.Text = Value_1
                    PercentClick = False
                End If
                [Operator] = "Mult"
            Else
                If PercentClick = False Then
                    Value_2 = DisplayValue()
                Else
                    PercentClick = False
                End If
                OperatorNext = "Mult"
                Calculate()
            End If
            OperatorClick = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnPlus_Click, queuing division; Calculate handles a zero divisor.
    ''' </summary>
    Private Sub btnDiv_Click(sender As Object, e As EventArgs) Handles btnDiv.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                If PercentClick = False Then
                    Value_1 = DisplayValue()
                Else
                    lblResult.Text = Value_1
                    PercentClick = False
                End If
                [Operator] = "Div"
            Else
                If PercentClick = False Then
                    Value_2 = DisplayValue()
                Else
                    PercentClick = False
                End If
                OperatorNext = "Div"
                Calculate()
            End If
            OperatorClick = True
        End If
    End Sub

    ''' <summary>
    ''' With no pending operator, the display becomes a fraction: 50 % gives Value_1 = 0.5. With one
    ''' pending, it becomes a percent of the left operand: 200 + 10 % gives Value_2 = 20, so Enter
    ''' shows 220. The display is not updated here, and the key is ignored right after an operator.
    ''' </summary>
    Private Sub btnPerc_Click(sender As Object, e As EventArgs) Handles btnPerc.Click
        If OperatorClick = False Then
            If [Operator] = "" Then
                Value_1 = DisplayValue() / 100
            Else
                Value_2 = Value_1 * DisplayValue() / 100
            End If
            PercentClick = True
        End If
    End Sub

    Private Sub btnEnter_Click(sender As Object, e As EventArgs) Handles btnEnter.Click
        ' Enter right after an operator does nothing. Otherwise the right operand is taken unless
        ' percent already set it; since OperatorNext is "" here, Calculate leaves no operator
        ' pending.
        If [Operator] <> "" And OperatorClick = False Then
            If PercentClick = False Then
                Value_2 = DisplayValue()
            Else
                PercentClick = False
            End If
            Calculate()
            IsEqualClick = True
        ElseIf [Operator] = "" Then
            If PercentClick = True Then
                lblResult.Text = Value_1
                PercentClick = False
                IsEqualClick = True
            End If
        End If
    End Sub

    'Key-Pressed
    Private Sub frmCalculator_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    ''' <summary>
    ''' Each button forwards its key presses to the shared router, so typed keys work whichever
    ''' button has focus.
    ''' </summary>
    Private Sub btnCE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnCE.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn0_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn0.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn1.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn2.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn3.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn4.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn5.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn6.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn7.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn8.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btn9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn9.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btnPoint_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnPoint.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btnSign_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnSign.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btnPlus_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnPlus.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btnMin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnMin.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btnMult_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnMult.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btnDiv_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnDiv.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btnPerc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnPerc.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    Private Sub btnEnter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnEnter.KeyPress
        KeyPress_Anywhere(sender, e)
    End Sub

    ''' <summary>
    ''' Creates one tooltip and sets it and the window title from MainOptions.Language; any language
    ''' other than "Deutsch" gets the English text.
    ''' </summary>
    Private Sub SetLanguageCalculator()
        ReDim ttpButtons(0)
        For TTPelem As Integer = 0 To UBound(ttpButtons)
            ttpButtons(TTPelem) = New System.Windows.Forms.ToolTip
        Next
        '_________________________________________________________________

        Select Case MainOptions.Language
            Case "Deutsch"
                ttpButtons(0).SetToolTip(pnlReSize, "Ziehen um Gröẞe zu ändern...")
                Me.Text = "Taschenrechner..."
            Case "English"
                ttpButtons(0).SetToolTip(pnlReSize, "Drag to change size...")
                Me.Text = "Calculator..."
            Case Else
                ttpButtons(0).SetToolTip(pnlReSize, "Drag to change size...")
                Me.Text = "Calculator..."
        End Select
    End Sub

    Private Sub ClickNumber(Number As String)
        ' Appends the digit unless a new number should start; a display of exactly "0" is
        ' replaced, so "0" then 5 gives "5" with no leading zero. Starting a new number clears all
        ' three flags.
        If OperatorClick = False And IsEqualClick = False And PercentClick = False And lblResult.Text <> "0" Then
            lblResult.Text = lblResult.Text & Number
        Else
            lblResult.Text = Number
            OperatorClick = False
            IsEqualClick = False
            PercentClick = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the pending operator to Value_1 and Value_2. With no operator pending nothing is
    ''' computed, but the display is still rewritten from Value_1.
    ''' </summary>
    Private Sub Calculate()
        Select Case [Operator]
            Case "Add" : Value_1 = Value_1 + Value_2
            Case "Subtr" : Value_1 = Value_1 - Value_2
            Case "Mult" : Value_1 = Value_1 * Value_2
            Case "Div"
                ' A zero divisor shows a message in the selected language and leaves Value_1
                ' unchanged, so the left operand is shown again.
                If Value_2 <> 0 Then
                    Value_1 = Value_1 / Value_2
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch" : MsgBox("Fehler: Division durch Null nicht möglich!", , "Taschenrechner")
                        Case "English" : MsgBox("Error: Division by zero not possible!", , "Calculator")
                        Case "Espanol" : MsgBox("Error: no se puede dividir por cero!", , "Calculator")
                        Case Else : MsgBox("Error: Division by zero not possible!", , "Calculator")
                    End Select
                End If
        End Select
        ' The queued operator becomes the pending one, so chaining continues; the result is
        ' written back as text in the current culture's format.
        [Operator] = OperatorNext
        OperatorNext = ""
        lblResult.Text = Value_1
        Value_2 = 0
    End Sub

    ''' <summary>
    ''' The display as a number; a lone "-" counts as 0.
    ''' </summary>
    Private Function DisplayValue() As Single
        If lblResult.Text = "-" Then Return 0
        ' CSng parses with the current culture, so a comma-separator culture reads "2,5" as 2.5.
        Return CSng(lblResult.Text)
    End Function

    Private Sub KeyPress_Anywhere(sender As Object, e As KeyPressEventArgs)
        ' Maps typed characters to the matching click handlers. Both "." and "," enter the decimal
        ' point whatever the culture, and Escape and Backspace both clear everything rather than
        ' deleting one character.
        If e.KeyChar = "0" Then            '_____ Cijfers _____
            btn0_Click(sender, e)
        ElseIf e.KeyChar = "1" Then
            btn1_Click(sender, e)
        ElseIf e.KeyChar = "2" Then
            btn2_Click(sender, e)
        ElseIf e.KeyChar = "3" Then
            btn3_Click(sender, e)
        ElseIf e.KeyChar = "4" Then
            btn4_Click(sender, e)
        ElseIf e.KeyChar = "5" Then
            btn5_Click(sender, e)
        ElseIf e.KeyChar = "6" Then
            btn6_Click(sender, e)
        ElseIf e.KeyChar = "7" Then
            btn7_Click(sender, e)
        ElseIf e.KeyChar = "8" Then
            btn8_Click(sender, e)
        ElseIf e.KeyChar = "9" Then
            btn9_Click(sender, e)
        ElseIf e.KeyChar = "." Or e.KeyChar = "," Then '_____ vv Punt _____
            btnPoint_Click(sender, e)
        ElseIf e.KeyChar = "*" Then            '_____ Operatoren _____
            btnMult_Click(sender, e)
        ElseIf e.KeyChar = "+" Then
            btnPlus_Click(sender, e)
        ElseIf e.KeyChar = "-" Then
            btnMin_Click(sender, e)
        ElseIf e.KeyChar = "/" Then
            btnDiv_Click(sender, e)
        ElseIf e.KeyChar = "%" Then
            btnPerc_Click(sender, e)
        ElseIf e.KeyChar = ChrW(Keys.Escape) Or e.KeyChar = ChrW(Keys.Back) Then  '_____ Escape/ Backspace _____
            btnCE_Click(sender, e)
        ElseIf e.KeyChar = ChrW(Keys.Enter) Then
            btnEnter_Click(sender, e)
        End If
    End Sub
End Class
