Public Class frmPassWord
    ''' <summary>Flag indicating whether the correct password has been entered, or something else has been clicked</summary>
    Public Property CheckPassed As Boolean

    ''' <summary> Set the language of the password form </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmPassWord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Set language
        SetLanguage_PassWord()

        'Initialise variables
        CheckPassed = False

        'Initialise the elements of the form
        chkShowChars.Checked = False
        txtPassWord.PasswordChar = "*"

        'Move the dialog to the center of the screen 
        Me.Location = New Point((My.Computer.Screen.WorkingArea.Size.Width / 2) - (Me.Width / 2), (My.Computer.Screen.WorkingArea.Size.Height / 2) - (Me.Height / 2))

        'Activate the input field
        txtPassWord.Focus()
    End Sub

    ''' <summary> If 'Cancel' is pressed, exit the form </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        CheckPassed = False
        Me.Close()
    End Sub

    ''' <summary> Check the password entry </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not (txtPassWord.Text = "") Then
            If txtPassWord.Text = MainOptions.Password Or txtPassWord.Text = MasterPassword Then
                'The correct password has been entered
                CheckPassed = True
                Me.Close()
            Else
                'The wrong password has been entered
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Das von Ihnen eingegebene Passwort ist nicht korrekt. Bitte geben Sie es erneut ein!", vbOKOnly, MsgTitle)
                    Case "English"
                        MsgBox("The password you entered is not correct. Please enter the correct password!", vbOKOnly, MsgTitle)
                    Case Else
                        MsgBox("The password you entered is not correct. Please enter the correct password!", vbOKOnly, MsgTitle)
                End Select
                txtPassWord.Focus()
                txtPassWord.SelectAll()
            End If
        Else
            'No password was entered
            Select Case MainOptions.Language
                Case "Deutsch"
                    MsgBox("Bitte geben Sie Ihr Passwort ein oder klicken Sie 'Abbrechen'!", vbOKOnly, MsgTitle)
                Case "English"
                    MsgBox("Please enter your password or click 'Cancel'!", vbOKOnly, MsgTitle)
                Case Else
                    MsgBox("Please enter your password or click 'Cancel'!", vbOKOnly, MsgTitle)
            End Select
            txtPassWord.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When the 'Enter' key is pressed, run the routine for checking the password entry
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtPassWord_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPassWord.KeyPress
        If e.KeyChar = ChrW(13) Then btnOK_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Make the characters of the password visible...
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub chkShowChars_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowChars.CheckedChanged
        If chkShowChars.Checked Then
            txtPassWord.PasswordChar = ""
        Else
            txtPassWord.PasswordChar = "*"
        End If
    End Sub

    ''' <summary>
    ''' Set the language of the password form, depending on the application setting
    ''' </summary>
    Private Sub SetLanguage_PassWord()
        'Just a variable to speed up the process...
        Dim l As String = MainOptions.Language

        Select Case l
            Case "Deutsch"
                Me.Text = "Passwort..."
                lblEnterPassWord.Text = "Bitte geben Sie Ihr Passwort ein..."
                btnCancel.Text = "Abbrechen"
                chkShowChars.Text = "Buchstaben anzeigen..."
            Case "English"
                Me.Text = "Password..."
                lblEnterPassWord.Text = "Please enter your password..."
                btnCancel.Text = "Cancel"
                chkShowChars.Text = "Show characters..."
            Case Else
                Me.Text = "Password..."
                lblEnterPassWord.Text = "Please enter your password..."
                btnCancel.Text = "Cancel"
                chkShowChars.Text = "Show characters..."
        End Select
    End Sub
End Class
