''' <summary>
''' informs that the selected function is offered only in the full version
''' </summary>
Public Class frmFullVersionAd

  ''' <summary>
  ''' Holds the locked function this form advertises. Callers must set it through FunctionName
  ''' before showing the form, because the Load handler reads it to build the texts. "Expenses" and
  ''' "Development" choose their own texts and pages. Any other value, including Nothing, falls to
  ''' the third branch.
  ''' </summary>
  Private _FunctionName As String
  ''' <summary>
  ''' The selected function
  ''' </summary>
  Property FunctionName() As String
    Get
      Return _FunctionName
    End Get
    Set(ByVal value As String)
      _FunctionName = value
    End Set
  End Property
  ''' <summary>
  ''' All captions are filled once, at load time. Changing FunctionName after the form is shown
  ''' affects only the link target, not the visible texts.
  ''' </summary>
  Private Sub frmFullVersionAdd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    SetLanguageFullVersionAd()
  End Sub
  ''' <summary>
  ''' Opens an information page in the default browser, chosen by language and FunctionName. German
  ''' has its own pages, while English and every other language share the English pages.
  ''' </summary>
  Private Sub lnkMoreInfo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkMoreInfo.LinkClicked
    Select Case MainOptions.Language
      Case "Deutsch"
        If FunctionName = "Expenses" Then
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_02.php?os=win")
        ElseIf FunctionName = "Development" Then
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_03.php?os=win")
        Else
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_04.php?os=win")
        End If
      Case "English"
        If FunctionName = "Expenses" Then
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_02_en.php?os=win")
        ElseIf FunctionName = "Development" Then
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_03_en.php?os=win")
        Else
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_04_en.php?os=win")
        End If
      Case Else
        If FunctionName = "Expenses" Then
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_02_en.php?os=win")
        ElseIf FunctionName = "Development" Then
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_03_en.php?os=win")
        Else
          Diagnostics.Process.Start("http://www.budget-planner.example/eval_04_en.php?os=win")
        End If
    End Select
  End Sub
  ''' <summary>
  ''' Shows the purchase dialog modally. This form closes only if MainOptions.FullVersion is true
  ''' once that dialog returns, so a cancelled purchase leaves the ad on screen.
  ''' </summary>
  Private Sub btnBuyFullVers_Click(sender As Object, e As EventArgs) Handles btnBuyFullVers.Click
    Dim frmFullVers As New frmFullVersion
    frmFullVers.ShowDialog()
    If MainOptions.FullVersion Then Me.Close()
  End Sub
  Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub
  ''' <summary>
  ''' Builds the localized window title, description, link and button captions. When a same-day
  ''' exchange factor is found for a non-EUR default currency, the euro price is also shown
  ''' converted into that currency.
  ''' </summary>
  Private Sub SetLanguageFullVersionAd()
    Dim sTitle As String = ""
    Dim i As Integer = 0
    ' -1 means "no factor found". sPrice also stays at -1 in that case, and the later "> -1"
    ' checks use this to pick the euro-only texts.
    Dim sFactor As Single = -1
    Dim sPrice As Single = -1

    ' Conversion is tried only when the default currency is not EUR and the CurrentExchRate option
    ' is set. Otherwise sFactor keeps -1.
    If MainOptions.DefCurr.Name <> "EUR" And MainOptions.CurrentExchRate Then 'Current Exchange rates abrufen
      If Not IsNothing(Currencies) Then
        If UBound(Currencies) > 0 Then
          ' Looks up the default currency by name in Currencies. A match counts only if its
          ' CurrencyDate is today, so an outdated rate leaves the price in euros. The first
          ' qualifying match ends the loop.
          For i = 0 To UBound(Currencies)
            If Currencies(i).Name = MainOptions.DefCurr.Name Then
              If Currencies(i).CurrencyDate = Today Then
                sFactor = Currencies(0).Factor / MainOptions.DefCurr.Factor
                Exit For
              End If
            End If
          Next
        End If
      End If
    End If

    ' Val reads the price text as a number, and text that is not numeric yields 0. For example, a
    ' price of "10" with a factor of 1.5 gives 15, which is displayed as "15.00" followed by the
    ' currency name.
    If sFactor > -1 Then sPrice = Val(FullVersionPrice) * sFactor

    Select Case MainOptions.Language
      Case "Deutsch"
        Me.Text = "Vollversion erforderlich..."
        ' Maps FunctionName to a display title. Any name other than "Expenses" or "Development" is
        ' shown as the chart printing function.
        If FunctionName = "Expenses" Then
          sTitle = "Graphische Verteilung"
        ElseIf FunctionName = "Development" Then
          sTitle = "Graphische Entwicklung"
        Else
          sTitle = "Grafik drucken"
        End If
        ' With a converted price, both the description and the buy button show the euro amount,
        ' then the converted amount and currency name in parentheses.
        If sPrice > -1 Then
          Me.lblDescription.Text = "Für die Zusatzfunktion '" & sTitle & "' ist die Vollversion des Programms erforderlich. " & _
                                 "Diese kӧnnen Sie für " & FullVersionPrice & " € (" & Format(sPrice, "0.00") & " " & _
                                 MainOptions.DefCurr.Name & ") kaufen."
          Me.btnBuyFullVers.Text = "Vollversion kaufen für " & FullVersionPrice & " € (" & Format(sPrice, "0.00") & " " & _
                 MainOptions.DefCurr.Name & ")"
        Else
          Me.lblDescription.Text = "Für die Zusatzfunktion '" & sTitle & "' ist die Vollversion des Programms erforderlich. " & _
                                 "Diese kӧnnen Sie für " & FullVersionPrice & " € kaufen."
          Me.btnBuyFullVers.Text = "Vollversion kaufen für " & FullVersionPrice & " €"
        End If

        Me.lnkMoreInfo.Text = "...mehr Informationen zu dieser Funktion Online"
        Me.btnClose.Text = "Schlieẞen"
      Case "English"
        Me.Text = "Full Version required..."
        If FunctionName = "Expenses" Then
          sTitle = "graphical distribution"
        ElseIf FunctionName = "Development" Then
          sTitle = "graphical development"
        Else
          sTitle = "print charts"
        End If
        If sPrice > -1 Then
          Me.lblDescription.Text = "The supplementary function '" & sTitle & "' requires the full version of this " & _
                                 "software. You can buy this full version for " & FullVersionPrice & " € (" & _
                                 Format(sPrice, "0.00") & " " & MainOptions.DefCurr.Name & ")."
          Me.btnBuyFullVers.Text = "Buy Full Version for " & FullVersionPrice & " € (" & Format(sPrice, "0.00") & " " & _
                 MainOptions.DefCurr.Name & ")"
        Else
          Me.lblDescription.Text = "The supplementary function '" & sTitle & "' requires the full version of this " & _
                                 "software. You can buy this full version for " & FullVersionPrice & " €."
          Me.btnBuyFullVers.Text = "Buy Full Version for " & FullVersionPrice & " €"
        End If


        Me.lnkMoreInfo.Text = "...more information to this function online"
      ' Languages other than German and English fall back to the English texts.
      Case Else
        Me.Text = "Full Version required..."
        If FunctionName = "Expenses" Then
          sTitle = "graphical distribution"
        ElseIf FunctionName = "Development" Then
          sTitle = "graphical development"
        Else
          sTitle = "print charts"
        End If
        If sPrice > -1 Then
          Me.lblDescription.Text = "The supplementary function '" & sTitle & "' requires the full version of this " & _
                                 "software. You can buy this full version for " & FullVersionPrice & " € (" & _
                                 Format(sPrice, "0.00") & " " & MainOptions.DefCurr.Name & ")."
          Me.btnBuyFullVers.Text = "Buy Full Version for " & FullVersionPrice & " € (" & Format(sPrice, "0.00") & " " & _
                 MainOptions.DefCurr.Name & ")"
        Else
          Me.lblDescription.Text = "The supplementary function '" & sTitle & "' requires the full version of this " & _
                                 "software. You can buy this full version for " & FullVersionPrice & " €."
          Me.btnBuyFullVers.Text = "Buy Full Version for " & FullVersionPrice & " €"
        End If

        Me.lnkMoreInfo.Text = "...more information to this function online"
        Me.btnClose.Text = "Close"
    End Select
  End Sub
End Class
