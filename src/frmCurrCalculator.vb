''' <summary>
''' Dialog that converts an amount between two currencies from the shared Currencies array, in
''' either direction. Load fills both combo boxes with the currency names, preselects the default
''' currency and restores the saved window position. Closing saves that position and re-enables the
''' main form's calculator button. Pressing Enter in either text box, or changing either combo box,
''' runs CalcExchange. It treats the edited side as the source, writes the converted amount into the
''' other box and fills lblInfo with the rate date and the unit rate, with texts following
''' MainOptions.Language.
''' </summary>
Public Class frmCurrCalculator

    ''' <summary>
    ''' Three tooltips, created again on each load by SetLanguageCurrencyCalculator; the third one
    ''' serves both text boxes.
    ''' </summary>
    Private ttpButtons() As ToolTip

    Private Sub frmCurrCalculator_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The main form's button stays disabled while this form is open, so only one calculator
        ' can be opened from it; FormClosed turns it back on.
        FormMain.btnCurrCalc.Enabled = False
        SetLanguageCurrencyCalculator()

        ' The saved position is used only if it lies well inside the screen width. Example: width
        ' 1920 and X 1800 gives 1980, which is not below 1920, so the form opens at 240,240.
        If CurrCalcPosX * 1.1 < My.Computer.Screen.WorkingArea.Size.Width Then
            Me.Location = New Point(CurrCalcPosX, CurrCalcPosY)
        Else
            Me.Location = New Point(240, 240)
        End If

        Enabled = False ' no box takes focus while loading, as on .NET (Mono gives it before Shown)
        cmbInput.Items.Clear()
        cmbOutPut.Items.Clear()

        ' With no currency list loaded, both combo boxes stay empty.
        If Not IsNothing(Currencies) Then
            For i = 0 To UBound(Currencies)
                cmbInput.Items.Add(Currencies(i).Name)
                cmbOutPut.Items.Add(Currencies(i).Name)
            Next

            ' Setting SelectedItem raises SelectedIndexChanged, so CalcExchange already runs here
            ' with whatever the text boxes hold at that moment, before they are set to "0.00"
            ' below.
            cmbInput.SelectedItem = MainOptions.DefCurr.Name
            cmbOutPut.SelectedItem = MainOptions.DefCurr.Name
        End If

        txtInput.Text = "0.00"
        txtOutPut.Text = "0.00"
        Enabled = True

    End Sub

    Private Sub frmCurrCalculator_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Stored so the next Load can reopen the form at the same place.
        CurrCalcPosX = Me.Location.X
        CurrCalcPosY = Me.Location.Y
        FormMain.btnCurrCalc.Enabled = True
    End Sub

    Private Sub frmCurrCalculator_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        ' Any exception from setting Opacity is ignored and the form keeps its current look.
        Try
            Me.Opacity = 0.5
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmCurrCalculator_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Me.Opacity = 1
    End Sub

    Private Sub txtInput_TextChanged(sender As Object, e As EventArgs) Handles txtInput.TextChanged
        ' Calling Focus moves focus to the box and returns whether that worked; only then is the
        ' text checked.
        If txtInput.Focus Then
            ' The text and caret position go through Kontr_TextBox_Zahl and are written back to
            ' the box, with the caret put back at Pos.
            Dim Pos As Integer = txtInput.SelectionStart
            Dim Text As String = txtInput.Text
            Kontr_TextBox_Zahl(Text, Pos)

            txtInput.Text = Text
            txtInput.SelectionStart = Pos
        End If
    End Sub

    Private Sub txtInput_Click(sender As Object, e As EventArgs) Handles txtInput.Click
        txtInput.SelectAll()
    End Sub

    Private Sub txtInput_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInput.KeyPress
        ' Enter normalises the typed value to two decimals, or to "0.00" when the box is empty,
        ' before converting it into the lower box.
        If e.KeyChar = Chr(Keys.Enter) Then
            If txtInput.Text <> "" Then
                txtInput.Text = Format(CDbl(txtInput.Text), "0.00")
            Else
                txtInput.Text = "0.00"
            End If

            CalcExchange(True)
        End If
    End Sub

    Private Sub txtOutPut_TextChanged(sender As Object, e As EventArgs) Handles txtOutPut.TextChanged
        If txtOutPut.Focus Then
            Dim Pos As Integer = txtOutPut.SelectionStart
            Dim Text As String = txtOutPut.Text
            Kontr_TextBox_Zahl(Text, Pos)

            txtOutPut.Text = Text
            txtOutPut.SelectionStart = Pos
        End If
    End Sub

    Private Sub txtOutPut_Click(sender As Object, e As EventArgs) Handles txtOutPut.Click
        txtOutPut.SelectAll()
    End Sub

    Private Sub txtOutPut_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOutPut.KeyPress
        ' Same as for the upper box, but the lower value is the source and the result goes into
        ' the upper box.
        If e.KeyChar = Chr(Keys.Enter) Then
            If txtOutPut.Text <> "" Then
                txtOutPut.Text = Format(CDbl(txtOutPut.Text), "0.00")
            Else
                txtOutPut.Text = "0.00"
            End If

            CalcExchange(False)
        End If
    End Sub

    Private Sub cmbInput_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbInput.SelectedIndexChanged
        ' A new source currency recomputes the lower amount from the upper one.
        CalcExchange(True)
    End Sub

    Private Sub cmbOutPut_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOutPut.SelectedIndexChanged
        ' A new target currency recomputes the upper amount from the lower one, not the other way
        ' round.
        CalcExchange(False)
    End Sub

    Private Sub SetLanguageCurrencyCalculator()
        ReDim ttpButtons(2)
        For i = 0 To UBound(ttpButtons)
            ttpButtons(i) = New ToolTip
        Next

        ' Any language other than "Deutsch" falls through to the English texts, including
        ' "Espanol", which CalcExchange does handle.
        Select Case MainOptions.Language
            Case "Deutsch"
                ttpButtons(0).SetToolTip(cmbInput, "Wählen Sie die Eingangswährung...")
                ttpButtons(1).SetToolTip(cmbOutPut, "Wählen Sie die Ausgangswährung...")
                ttpButtons(2).SetToolTip(txtInput, "Geben Sie einen Wert ein und drücken Sie 'Enter'...")
                ttpButtons(2).SetToolTip(txtOutPut, "Geben Sie einen Wert ein und drücken Sie 'Enter'...")

                Me.Text = "Währungsrechner"
                lblIsEqual.Text = "...entspricht"

            Case "English"
                ttpButtons(0).SetToolTip(cmbInput, "Select input currency...")
                ttpButtons(1).SetToolTip(cmbOutPut, "Select output currency...")
                ttpButtons(2).SetToolTip(txtInput, "Enter a value and press 'Enter'...")
                ttpButtons(2).SetToolTip(txtOutPut, "Enter a value and press 'Enter'...")

                Me.Text = "Currency Calculator"
                lblIsEqual.Text = "...is equal to"

            Case Else
                ttpButtons(0).SetToolTip(cmbInput, "Select input currency...")
                ttpButtons(1).SetToolTip(cmbOutPut, "Select output currency...")
                ttpButtons(2).SetToolTip(txtInput, "Enter a value and press 'Enter'...")
                ttpButtons(2).SetToolTip(txtOutPut, "Enter a value and press 'Enter'...")

                Me.Text = "Currency Calculator"
                lblIsEqual.Text = "...is equal to"

        End Select
    End Sub

    ''' <summary>
    ''' InputField True means the upper box is the source and the lower box receives the result;
    ''' False reverses both the value read and the roles of the two currencies.
    ''' </summary>
    Private Sub CalcExchange(ByVal InputField As Boolean)

        Dim InCurrency As Curr
        Dim OutCurrency As Curr
        Dim value As Double

        If InputField Then
            If txtInput.Text <> "" Then
                value = CDbl(txtInput.Text)
            Else
                value = 0.0
            End If
        Else
            If txtOutPut.Text <> "" Then
                value = CDbl(txtOutPut.Text)
            Else
                value = 0.0
            End If
        End If

        ' Each currency name is compared with both combo boxes, so one pass finds both rates; the
        ' same currency in both boxes fills both structures from one entry.
        For i = 0 To UBound(Currencies)
            If InputField = True Then
                If cmbInput.Text = Currencies(i).Name Then
                    InCurrency.Name = cmbInput.Text
                    InCurrency.Factor = Currencies(i).Factor
                    InCurrency.CurrencyDate = Currencies(i).CurrencyDate
                End If

                If cmbOutPut.Text = Currencies(i).Name Then
                    OutCurrency.Name = cmbOutPut.Text
                    OutCurrency.Factor = Currencies(i).Factor
                    OutCurrency.CurrencyDate = Currencies(i).CurrencyDate
                End If

            Else
                ' When converting from the lower box, the lower currency becomes the source and
                ' the upper one the target.
                If cmbInput.Text = Currencies(i).Name Then
                    OutCurrency.Name = cmbInput.Text
                    OutCurrency.Factor = Currencies(i).Factor
                    OutCurrency.CurrencyDate = Currencies(i).CurrencyDate
                End If

                If cmbOutPut.Text = Currencies(i).Name Then
                    InCurrency.Name = cmbOutPut.Text
                    InCurrency.Factor = Currencies(i).Factor
                    InCurrency.CurrencyDate = Currencies(i).CurrencyDate
                End If
            End If
        Next

        Dim result As Double
        ' Converts into the other box's currency. Example: value 10, source factor 2, target
        ' factor 4 gives 10 * 2 / 4 = 5.00.
        result = value * InCurrency.Factor / OutCurrency.Factor

        ' Focus goes back to the box the user edited, after the result has been written into the
        ' other box.
        If InputField Then
            txtOutPut.Text = Format(result, "0.00")
            txtInput.Focus()
        Else
            txtInput.Text = Format(result, "0.00")
            txtOutPut.Focus()
        End If

        Select Case MainOptions.Language
            Case "Deutsch"
                ' The older of the two rate dates is shown, since the result can be no newer than
                ' the older rate.
                If InCurrency.CurrencyDate <= OutCurrency.CurrencyDate Then
                    lblInfo.Text = "Umrechnungskurs vom " & InCurrency.CurrencyDate
                Else
                    lblInfo.Text = "Umrechnungskurs vom " & OutCurrency.CurrencyDate
                End If
                ' Every language adds a note naming the European Central Bank as the source of the
                ' rates; only the German one is translated.
                lblInfo.Text = lblInfo.Text & " (Kurs der Europӓischen Zentralbank - EZB)"

            Case "English"
                If InCurrency.CurrencyDate <= OutCurrency.CurrencyDate Then
                    lblInfo.Text = "Exchange rate from " & InCurrency.CurrencyDate
                Else
                    lblInfo.Text = "Exchange rate from " & OutCurrency.CurrencyDate
                End If
                lblInfo.Text = lblInfo.Text & " (Rate of European Central Bank - ECB)"

            Case "Espanol"
                If InCurrency.CurrencyDate <= OutCurrency.CurrencyDate Then
                    lblInfo.Text = "Tasa de cambio desde " & InCurrency.CurrencyDate
                Else
                    lblInfo.Text = "Tasa de cambio desde " & OutCurrency.CurrencyDate
                End If
                lblInfo.Text = lblInfo.Text & " (Rate of European Central Bank - ECB)"

            Case Else
                If InCurrency.CurrencyDate <= OutCurrency.CurrencyDate Then
                    lblInfo.Text = "Exchange rate from " & InCurrency.CurrencyDate
                Else
                    lblInfo.Text = "Exchange rate from " & OutCurrency.CurrencyDate
                End If
                lblInfo.Text = lblInfo.Text & " (Rate of European Central Bank - ECB)"

        End Select

        ' Unit rate for one unit of the upper box's currency, with four decimals (In and Out are
        ' swapped when converting from the lower box).
        lblInfo.Text = lblInfo.Text & vbLf & "1 " & cmbInput.Text & " = " &
                       Format(IIf(InputField, InCurrency.Factor / OutCurrency.Factor, OutCurrency.Factor / InCurrency.Factor), "0.0000") & " " & cmbOutPut.Text

    End Sub

End Class
