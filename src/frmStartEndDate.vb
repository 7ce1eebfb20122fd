''' <summary>
''' Dialog for a user-defined period. The caller sets ItemStartDate and ItemEndDate before
''' ShowDialog and reads them back afterwards; Cancel hands back the dates it was given.
''' </summary>
Public Class frmStartEndDate
    Public Property ItemStartDate As Date
    Public Property ItemEndDate As Date

    Private Sub frmStartEndDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguageStartEndDate()
        If ItemStartDate >= dtpStartDate.MinDate Then dtpStartDate.Value = ItemStartDate
        If ItemEndDate >= dtpEndDate.MinDate Then dtpEndDate.Value = ItemEndDate
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ItemStartDate = dtpStartDate.Value.Date
        ItemEndDate = dtpEndDate.Value.Date
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub SetLanguageStartEndDate()
        Select Case MainOptions.Language
            Case "Deutsch"
                Text = "Zeitraum wählen..."
                lblStartDate.Text = "Von"
                lblEndDate.Text = "Bis"
                btnCancel.Text = "Abbrechen"
            Case Else
                Text = "Choose period..."
                lblStartDate.Text = "From"
                lblEndDate.Text = "To"
                btnCancel.Text = "Cancel"
        End Select
    End Sub
End Class
