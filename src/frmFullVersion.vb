''' <summary>
''' Shows a form where the user can either open a purchase page in the browser or unlock the full
''' version by typing a code. On load, SetLanguageFullVersion fills the captions and the price label
''' in the language given by MainOptions.Language. It adds a converted price in the default currency
''' when a rate dated today is found. Buy opens the purchase page through Process.Start. Activate
''' compares the entered code with a fixed list and, on a match, sets MainOptions.FullVersion and
''' closes the form. Pressing Enter in the code box runs the same activation path as the button.
''' </summary>
Public Class frmFullVersion
    Private Sub frmFullVersion_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Runs on each load, so the texts and the converted price reflect the language and
        ' exchange-rate settings at the moment the form opens.
        SetLanguageFullVersion()
    End Sub
    Private Sub btnBuy_Click(sender As System.Object, e As System.EventArgs) Handles btnBuy.Click
        Try
            ' Only Deutsch gets the German page; English and every other language, Espanol
            ' included, open the English page, and both links carry version=DL.
            Select Case MainOptions.Language
                Case "Deutsch"
                    Process.Start(LinkToDocumentationMainPath + "fullvers.php?version=DL")
                Case "English"
                    Process.Start(LinkToDocumentationMainPath + "fullvers_en.php?version=DL")
                Case Else
                    Process.Start(LinkToDocumentationMainPath + "fullvers_en.php?version=DL")
            End Select
        Catch ex As Exception
            ' Any exception from starting the page is reported in a message box instead of leaving
            ' the handler.
            MsgBox(ex.Message, , MsgTitle)
        End Try
    End Sub
    Private Sub btnActivate_Click(sender As System.Object, e As System.EventArgs) Handles btnActivate.Click
        Dim CodeArray(4) As String
        Dim CodeCorrect As Boolean = False
        Dim i As Integer

        CodeArray(0) = "ACTIVATION-CODE-1"
        CodeArray(1) = "ACTIVATION-CODE-2"
        CodeArray(2) = "ACTIVATION-CODE-3"
        CodeArray(3) = "ACTIVATION-CODE-4"
        CodeArray(4) = "ACTIVATION-CODE-5"

        ' Nothing happens when the box is empty or the full version is already on; no message is
        ' shown in either case.
        If txtActivationCode.Text <> "" And MainOptions.FullVersion = False Then
            ' The whole text is compared with each entry, and the loop stops at the first match.
            For i = 0 To UBound(CodeArray)
                If txtActivationCode.Text = CodeArray(i) Then
                    CodeCorrect = True
                    Exit For
                End If
            Next

            If CodeCorrect = True Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Anmeldung erfolgreich. Ihnen steht ab nun der volle Umfang des Programms als PREMIUM Version zur Verfügung!", , MsgTitle)
                    Case "English"
                        MsgBox("Activation completed. From now on you can use all functions of this software via the PREMIUM edition!", , MsgTitle)
                    Case "Espanol"
                        MsgBox("Activación completada. De ahora en adelante puede usar todas las funciones de éste software vía edición PREMIUM!", , MsgTitle)
                    Case Else
                        MsgBox("Activation completed. From now on you can use all functions of this software via the PREMIUM edition!", , MsgTitle)
                End Select
                ' MsgBox blocks, so the flag is set and the form closes only after the user has
                ' dismissed the success message.
                MainOptions.FullVersion = True
                Me.Close()
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Anmeldung fehlgeschlagen. Bitte überprüfen Sie den eingegebenen Code! Bei Fragen wenden Sie sich bitte uns unter www.support-site.example!", , MsgTitle)
                    Case "English"
                        MsgBox("Activation was not successfull. Please check the entered code for errors! For any questions, please contact us at www.support-site.example!", , MsgTitle)
                    Case "Espanol"
                        MsgBox("No se activó con éxito. Favor verifique el código introducido para errores!. Para cualquier pregunta, favor contactar al autor en www.support-site.example!", , MsgTitle)
                    Case Else
                        MsgBox("Activation was not successfull. Please check the entered code for errors! For any questions, please contact us at www.support-site.example!", , MsgTitle)
                End Select
                ' Focusing the box and selecting all its text lets the user type a new code
                ' straight over the rejected one.
                txtActivationCode.Focus()
                txtActivationCode.SelectionStart = 0
                txtActivationCode.SelectionLength = txtActivationCode.Text.Length
            End If
        End If
    End Sub

    Private Sub txtActivationCode_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtActivationCode.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            ' The KeyPressEventArgs is passed on as e; btnActivate_Click reads neither argument,
            ' so this acts the same as a click.
            btnActivate_Click(sender, e)
        End If
    End Sub

    Private Sub SetLanguageFullVersion()
        Dim i As Integer = 0
        Dim FullVersionPriceDefaultCurr As Single = -1
        Dim ExchRateFromEuro As Single = -1

        ' A converted price is only attempted when the default currency is not EUR and
        ' CurrentExchRate is on; otherwise ExchRateFromEuro keeps its -1 sentinel.
        If MainOptions.DefCurr.Name <> "EUR" And MainOptions.CurrentExchRate = True Then
            If Not IsNothing(Currencies) Then
                ' UBound > 0 requires at least two entries; entry 0 supplies the numerator of the
                ' rate below.
                If UBound(Currencies) > 0 Then
                    For i = 0 To UBound(Currencies)
                        If Currencies(i).Name = MainOptions.DefCurr.Name Then
                            ' Only an entry dated today counts; a matching name with an older date
                            ' is skipped, and if nothing else matches, the sentinel stays
                            ' unchanged.
                            If Currencies(i).CurrencyDate = Today Then
                                ' Example: Currencies(0).Factor 1 and DefCurr.Factor 0.5 give a
                                ' rate of 2.
                                ExchRateFromEuro = Currencies(0).Factor / MainOptions.DefCurr.Factor
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        End If

        ' FullVersionPrice is text, read culture-free by Val, and the product is
        ' narrowed to Single.
        If ExchRateFromEuro > -1 Then FullVersionPriceDefaultCurr = Val(FullVersionPrice) * ExchRateFromEuro

        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = "Vollversion aktivieren oder kaufen..."
                ' With FullVersionPrice "19.90" and a rate of 2, Val gives 19.9, the product is
                ' 39.8 and Format shows 39.80. While the rate is still -1 the price is never
                ' computed, stays -1, and only the euro text is shown.
                If FullVersionPriceDefaultCurr > -1 Then
                    lblDescription.Text = "Um die Vollversion 'Haushaltsbuch 9.0 Premium' für nur " + FullVersionPrice + " € (" + Format(FullVersionPriceDefaultCurr, "0.00") + " " + MainOptions.DefCurr.Name + ") zu kaufen, klicken Sie bitte hier..."
                Else
                    lblDescription.Text = "Um die Vollversion 'Haushaltsbuch 9.0 Premium' für nur " + FullVersionPrice + " € zu kaufen, klicken Sie bitte hier..."
                End If
                btnBuy.Text = "Haushaltsbuch PREMIUM kaufen"
                lblActivate.Text = "Um eine bereits gekaufte Version anzumelden, geben Sie bitte hier Ihren Anmeldecode ein und klicken Sie auf 'Anmelden...'"
                btnActivate.Text = "Anmelden..."
            Case "English"
                Me.Text = "Activate / Buy Full Version..."
                If FullVersionPriceDefaultCurr > -1 Then
                    lblDescription.Text = "To buy the full version 'Household Accounting Book 9.0 Premium' for only " + FullVersionPrice + " € (" + Format(FullVersionPriceDefaultCurr, "0.00") + " " + MainOptions.DefCurr.Name + "), please click here..."
                Else
                    lblDescription.Text = "To buy the full version 'Household Accounting Book 9.0 Premium' for only " + FullVersionPrice + " €, please click here..."
                End If
                btnBuy.Text = "Buy Household Accounting Book"
                lblActivate.Text = "To activate an already obtained full version, enter your access code here and press 'Activate...'"
                btnActivate.Text = "Activate..."
            ' Espanol and every other language reuse the English texts here, although the
            ' activation messages have their own Spanish branch.
            Case Else
                Me.Text = "Activate / Buy Full Version..."
                If FullVersionPriceDefaultCurr > -1 Then
                    lblDescription.Text = "To buy the full version 'Household Accounting Book 9.0 Premium' for only " + FullVersionPrice + " € (" + Format(FullVersionPriceDefaultCurr, "0.00") + " " + MainOptions.DefCurr.Name + "), please click here..."
                Else
                    lblDescription.Text = "To buy the full version 'Household Accounting Book 9.0 Premium' for only " + FullVersionPrice + " €, please click here..."
                End If
                btnBuy.Text = "Buy Household Accounting Book"
                lblActivate.Text = "To activate an already obtained full version, enter your access code here and press 'Activate...'"
                btnActivate.Text = "Activate..."
        End Select
    End Sub
End Class
