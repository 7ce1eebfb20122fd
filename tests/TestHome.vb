''' <summary>
''' Points the program's HomePath at a fresh temporary folder, as a first start on an empty
''' machine would find it, and answers the dialogs that the program opens.
''' </summary>
Friend Module TestHome
    Friend Function Fresh() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "hab-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        HomePath = Folder & "\"
        Return Folder
    End Function

    ''' <summary>Creates the main window and shows it, as the program's start does.</summary>
    Friend Function StartMain() As frmMain
        Dim Main As New frmMain
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>
    ''' Runs Handler on the next modal window that opens (a dialog or a message box), from a
    ''' timer of the modal loop, so that ShowDialog or MsgBox returns to the code under test.
    ''' The window must be seen on two ticks: a tick that comes through a DoEvents of the code
    ''' while ShowDialog is still setting the window up would lose a Close under Mono.
    ''' </summary>
    Friend Sub OnDialog(Handler As Action(Of Form))
        Dim Known As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim Seen As Form = Nothing
        Dim Ticker As New Timer With {.Interval = 100}
        AddHandler Ticker.Tick,
            Sub()
                For Each Candidate As Form In Application.OpenForms
                    If Candidate.Visible AndAlso Candidate.Modal AndAlso Not Known.Contains(Candidate) Then
                        If Candidate IsNot Seen Then
                            Seen = Candidate
                            Exit Sub
                        End If
                        Ticker.Stop()
                        Ticker.Dispose()
                        Handler(Candidate)
                        Exit Sub
                    End If
                Next
            End Sub
        Ticker.Start()
    End Sub

    ''' <summary>Calls a private member of a form or control, as its event would.</summary>
    Friend Function CallPrivate(Target As Object, Name As String, ParamArray Args() As Object) As Object
        Return Target.GetType().GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(Target, Args)
    End Function

    ''' <summary>The text of a Mono message box (Nothing for any other window).</summary>
    Friend Function MessageText(Box As Form) As String
        Return CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Box))
    End Function

    ''' <summary>Clicks the button of Dialog whose text, without its access key mark, is Caption.</summary>
    Friend Sub Click(Dialog As Control, Caption As String)
        For Each Child As Control In Dialog.Controls
            If TypeOf Child Is Button AndAlso Child.Text.Replace("&", "") = Caption Then
                DirectCast(Child, Button).PerformClick()
                Exit Sub
            End If
            If Child.HasChildren Then Click(Child, Caption)
        Next
    End Sub
End Module
