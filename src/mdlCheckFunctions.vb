Imports System.Globalization

Module mdlCheckFunctions

    'Überprüft ob in der Eingabe tatsächlich nur Zahlen eingetragen sind
    Public Sub Kontr_TextBox_Zahl(ByRef Eingabe As String, ByRef SelIndex As Integer)
        Dim i As Integer 'Zählvariable
        Dim zw As String = Nothing
        Dim FKomma As Boolean 'merkt sich das Vorhandensein eines Kommas
        'dieses Objekt kontrolliert, ob Komma, Punkt oder Doppelpunkt als
        'Dezimaltrenner benutzt wird
        Dim objNfi As NumberFormatInfo = NumberFormatInfo.CurrentInfo

        ' Keeps digits and the first decimal separator of the current culture. SelIndex drops by
        ' one for each removed character before it.
        If Eingabe = "" Then Exit Sub

        i = 0
        FKomma = 0
        'überprüfen jedes Zeichen der Eingabe auf eine Zahl hin
        Do Until i >= Eingabe.Length
            zw = Eingabe.Substring(i, 1)
            Select Case zw
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    i += 1
                ' Each character is compared alone, so a separator longer than one character never
                ' matches and is removed.
                Case objNfi.NumberDecimalSeparator 'auf Kommasetzung prüfen
                    If FKomma = 0 Then
                        i += 1 'wenn noch kein Komma vorgekommen ist - alles ok
                        FKomma = 1
                    Else
                        ' i stays put after a removal because the next character moves into
                        ' position i.
                        Eingabe = Eingabe.Remove(i, 1) 'sonst - weitere Komma löschen
                        If i < SelIndex Then SelIndex -= 1
                    End If
                Case Else
                    Eingabe = Eingabe.Remove(i, 1) 'alle anderen Zeichen löschen
                    If i < SelIndex Then SelIndex -= 1
            End Select
        Loop
    End Sub


    'überprüft, ob in einem String bestimmte Zeichen enthalten sind,
    'wenn ja, werden diese gelöscht
    Public Sub Kontr_TextBox_PreventChar(ByRef Eingabe As String _
        , ByRef SelIndex As Integer, ByVal ForbChar() As String)
        Dim i As Integer = 0

        Dim j As Integer = 0
        Dim found As Boolean = 0

        ' Only single-character entries of ForbChar can match, since each is compared against one
        ' character.
        If Eingabe = "" Or IsNothing(ForbChar) Then Exit Sub
        Do Until i >= Eingabe.Length
            found = False
            For j = 0 To UBound(ForbChar)
                If Eingabe.Substring(i, 1) = ForbChar(j) Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                Eingabe = Eingabe.Remove(i, 1)
                If i < SelIndex Then SelIndex -= 1
            Else
                i += 1
            End If
        Loop
    End Sub

End Module
