' Converts amounts from table rows into the main currency and aggregates them, either as one grand
' total or as per-category totals within a date range, and also counts the calendar months, days
' and weeks a date range touches. Both summing routines read the currency name from column 6 and
' the amount from column 5, and scale the amount by the ratio of that currency's Factor to the
' default currency's Factor. A row whose currency has no match in Currencies gets a ratio of zero,
' and that case is reported as -1 instead of an amount.
Imports System.Globalization


Module mdlCalculation
    ''' <summary>
    ''' Ergebnis becomes -1 as soon as one row's currency cannot be matched, and the summing stops
    ''' there; an empty or missing table leaves it at 0.
    ''' </summary>
    Public Sub Total_Sum(ByVal Tabelle As DataTable, ByRef Ergebnis As Single)
        Dim i As Integer
        Dim j As Integer
        Dim zw As Single = 0

        Ergebnis = 0

        If Not IsNothing(Tabelle) Then
            If Tabelle.Rows.Count > 0 Then
                For i = 0 To Tabelle.Rows.Count - 1
                    zw = 0 ' Umrechnungsverhältnis der Währung zur Hauptwährung
                    If Not IsNothing(Currencies) Then
                        For j = 0 To UBound(Currencies)
                            If Currencies(j).Name = Tabelle.Rows(i)(6) Then
                                ' Example: with a row currency Factor of 2 and a default Factor of
                                ' 1, an amount of 10 adds 20.
                                zw = Currencies(j).Factor / MainOptions.DefCurr.Factor
                                Exit For
                            End If
                        Next
                    End If
                    ' For a Single, Nothing equals 0, so this catches both an unmatched currency
                    ' and a ratio that works out to zero.
                    If zw = Nothing Then
                        Ergebnis = -1
                        Exit For
                    End If
                    Ergebnis += Tabelle.Rows(i)(5) * zw       ' Betrag zur Gesamtsumme addieren (in die Basiswährung umrechnen)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Summe_Name and Summe_Betrag must already hold at least one element, because index 0 and
    ''' UBound are read. Unlike Total_Sum, Currencies is used here without a check for Nothing.
    ''' </summary>
    Public Sub Group_Category_Percent(ByVal Tabelle As DataTable, ByRef Summe_Name() As String _
        , ByRef Summe_Betrag() As Double, ByVal StartDate As Date, ByVal EndDate As Date _
        , ByVal UnterKateg As Boolean)
        Dim i As Integer
        Dim j As Integer
        Dim zwName As String
        Dim zwBetrag As Double
        Dim neu As Boolean

        If Not IsNothing(Tabelle) Then
            For i = 0 To Tabelle.Rows.Count - 1
                ' Both date bounds are inclusive.
                If Tabelle.Rows(i)(4) >= StartDate And Tabelle.Rows(i)(4) <= EndDate Then
                    If UnterKateg = False Then
                        zwName = Tabelle.Rows(i)(1)
                    Else
                        zwName = Tabelle.Rows(i)(2)
                    End If
                    zwBetrag = 0
                    For j = 0 To UBound(Currencies)
                        If Currencies(j).Name = Tabelle.Rows(i)(6) Then
                            zwBetrag = Currencies(j).Factor / MainOptions.DefCurr.Factor
                            Exit For
                        End If
                    Next

                    ' prüfen, ob die Kategorie schon einmal aufgetreten ist
                    For j = 0 To UBound(Summe_Name)
                        If zwName = Summe_Name(j) Then
                            ' Kategorie schon vorhanden; also den Betrag nur erhöhen
                            If zwBetrag = Nothing Then
                                ' -1 marks a category that holds at least one unconvertible
                                ' amount, and the guard below keeps that mark even when later rows
                                ' could be converted.
                                Summe_Betrag(j) = -1
                            Else
                                If Summe_Betrag(j) > -1 Then
                                    Summe_Betrag(j) += Tabelle.Rows(i)(5) * zwBetrag
                                Else
                                    Summe_Betrag(j) = -1
                                End If
                            End If
                            ' neu is only reset when a match is found; when no element matches,
                            ' the last iteration leaves it True.
                            neu = 0
                            Exit For
                        Else
                            neu = 1
                        End If
                    Next

                    If neu Then
                        'Kategorie noch nicht vorhanden, also Platz dafür bereitmachen
                        If Summe_Name(0) Is Nothing And Summe_Betrag(0) = 0 Then
                            ReDim Summe_Name(0)
                            ReDim Summe_Betrag(0)
                        Else
                            ReDim Preserve Summe_Name(UBound(Summe_Name) + 1)
                            ReDim Preserve Summe_Betrag(UBound(Summe_Betrag) + 1)
                        End If

                        ' Kategorie in Array übernehmen
                        If zwBetrag = Nothing Then
                            Summe_Name(UBound(Summe_Name)) = zwName
                            Summe_Betrag(UBound(Summe_Betrag)) = -1
                        Else
                            Summe_Name(UBound(Summe_Name)) = zwName
                            Summe_Betrag(UBound(Summe_Betrag)) = Tabelle.Rows(i)(5) * zwBetrag
                        End If
                    End If
                End If
            Next

            ' das Array sortieren
            For i = 0 To UBound(Summe_Name)
                ' Swapping whenever a later amount is larger sorts both arrays in descending order
                ' of amount and keeps names paired with their amounts, so -1 entries end up last.
                For j = i To UBound(Summe_Name)
                    If Summe_Betrag(i) < Summe_Betrag(j) Then
                        Dim tempString As String = Summe_Name(i)
                        Dim tempDouble As Double = Summe_Betrag(i)
                        Summe_Name(i) = Summe_Name(j)
                        Summe_Betrag(i) = Summe_Betrag(j)
                        Summe_Name(j) = tempString
                        Summe_Betrag(j) = tempDouble
                    End If
                Next j
            Next i
        End If
    End Sub

    Public Sub Determine_NumMonth_NumWeeks_NumDays(ByVal StartDate As Date, ByVal EndDate As Date _
        , ByRef NumMonth As Integer, ByRef NumWeeks As Integer, ByRef NumDays As Integer)
        Dim myCal As New GregorianCalendar()
        Dim k, d As Date

        ' Anzahl der Monate berechnen
        If StartDate.Year = EndDate.Year Then
            ' Months are counted inclusively, so 15 January to 2 March of the same year gives 3.
            NumMonth = EndDate.Month - StartDate.Month + 1
            NumDays = myCal.GetDayOfYear(EndDate) - myCal.GetDayOfYear(StartDate) + 1
        Else
            ' Example: November 2020 to February 2022 gives 2 + 1*12 + 2 = 16.
            NumMonth = 12 - StartDate.Month + 1 + (EndDate.Year - StartDate.Year - 1) * 12 + EndDate.Month
            NumDays = myCal.GetDaysInYear(StartDate.Year) - myCal.GetDayOfYear(StartDate) + 1
            ' Tage ab dem Jahr des Startdatums hoch rechnen bis zum letzen Jahr vor
            ' dem Jahr der des Endedatum um die Anzahl der Tage zu erhalten
            For zw = StartDate.Year + 1 To EndDate.Year
                NumDays += myCal.GetDaysInYear(zw)
            Next
            ' Tage vom Jahr des Endedatums abziehen, die noch nicht erreicht sind
            NumDays -= (myCal.GetDaysInYear(EndDate.Year) - myCal.GetDayOfYear(EndDate))
        End If

        ' Anzahl der Wochen berechnen
        k = StartDate
        d = StartDate
        ' GetDayOfWeek returns 0 for Sunday, so any other start moves d forward to the Sunday that
        ' ends the start's Monday-to-Sunday week.
        If CInt(myCal.GetDayOfWeek(k)) > 0 Then
            d = myCal.AddDays(k, 7 - CInt(myCal.GetDayOfWeek(k)))
        End If
        NumWeeks = 1

        Do
            k = myCal.AddDays(d, 1)         ' Wochentag "Montag", erster Kalendertag der neuen Woche
            d = myCal.AddDays(k, 6)         ' Wochentag "Sonntag", letzter Kalendertag der neuen Woche
            ' Each Monday on or before EndDate adds one week. Example: a Wednesday start with a
            ' Monday end five days later gives 2.
            If k <= EndDate Then
                NumWeeks += 1
            Else
                Exit Do
            End If
        Loop
    End Sub
End Module
