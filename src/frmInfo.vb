''' <summary>
''' Information box: program title, version and copyright, as the start-up screen shows them.
''' </summary>
Public Class frmInfo
    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplicationTitle.Text = "Household Accounting Book"
        Version.Text = "Version " & My.Application.Info.Version.ToString(3)
        Copyright.Text = "Copyright © 2021,  TorviRo"
        Select Case MainOptions.Language
            Case "Deutsch"
                Text = "Information"
            Case Else
                Text = "About"
        End Select
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub
End Class
