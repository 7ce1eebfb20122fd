Public NotInheritable Class splStartUp
#Region "Form"
    Private Sub splStartUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Setzen des Titels auf MainLayoutPanel.

        If My.Application.Info.Title <> "" Then
            ' Both branches set the same text, so the title ignores the assembly title.
            ApplicationTitle.Text = "Household Accounting Book"
        Else
            ApplicationTitle.Text = "Household Accounting Book"
        End If

        ' Nummern der Application-Version einsetzen

        Version.Text = System.String.Format("Version {0}.{1}.{2}", My.Application.Info.Version.Major,
                                                          My.Application.Info.Version.Minor, My.Application.Info.Version.Build)

        ' Copyright-Information einsetzen

        Copyright.Text = "Copyright © 2021,  TorviRo"

    End Sub
#End Region
End Class
