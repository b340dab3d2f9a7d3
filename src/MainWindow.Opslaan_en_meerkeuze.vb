' Saves the open question list to a file and runs the multiple-choice exercise page of the main
' window. Lijst_opslaan picks a target path and a selection mode and stores both in the shared
' fields wat and locatie_. It then starts bgw_lijsten_opslaan, whose DoWork builds and writes the
' text for the chosen rows, and whose completion handler either keeps the rows (on error or
' cancel) or resets the lists and shows a status message. Status messages are reset after a delay
' by a second worker, started through status_recetten. For an exercise, oefeningen_starten resets
' scores and calls bepalen_oef_meerkeuze, which picks the next row, shows it and has
' aanvullen_RBtn_meerkeuze fill the choice buttons; gegevens_oef_actief carries the active row
' (0,0), the direction (0,1) and the index of the correct button (1,0) between these steps.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

    '> nummer van het laatst aangeklikte tabblad, 1,x > locaties vna de geopende bestanden, 2,0 tekst dat wordt afgebeeld bij de geopende pagina
    ' 0; Kindvriendelijke versie, 1; Gokfilter, 2; Tijd onthouden tijdens een oefening, 3; Aftelling

    ' 0,0 Nummer actief   >>   shuffle_nummers (zelfde nummers) 0,1 = vraag actief   >>  vraag shuffle vragen  of bvb analyse
    '--> 0 via shuffle_vragen
    '--> 1plaats_vraag: willekeurig
    '2plaats_vraag: willekeurig
    '---> Toevoegbaar:3 Uit geheugen}
    ' 0,2 Hoeveel keuzes  > 0,3 juist antwoord  > 0,4 fout antwoord hoeveel keer na elkaar > 0,5 spelfout  > 0,6 Gemaakte fouten
    '--> < 9 Antwoord
    '--> 9 Uit geheugen
    '0,7 Richting van de vraagstelling  >> richting, 0 = vraag > antwoord, 1 = richting     0,8 = manier, 2 = willekeurig  
    ' 1,0 Hoeveel keer geprobeerd deze oefening
    ', 1,1 Of er al dan niet geantwoord is

    Public Sub bgw_lijsten_opslaan_Do_work(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_lijsten_opslaan.DoWork
        ' The text always starts with the two column headings joined by "===", so even a save with
        ' no selected rows writes this first line; each selected row is then appended on its own
        ' line.
        Dim Invoer_string As String = Listviewmodel_lijsten.Vraag + "===" + Listviewmodel_lijsten.Antwoord

        ' wat is set by Lijst_opslaan before the worker starts: "alles" saves every complete row,
        ' "fouten alles" saves every row not marked "1" in Gemaakte_fouten, "fouten meer" saves
        ' rows failed more than five times, and any other value is read as "fouten X".
        Select Case wat
            Case "alles"
                For w = 0 To (Listviewmodel_lijsten.RijCollectie.Count - 1)
                    If Listviewmodel_lijsten.RijCollectie.Item(w).Vraag = "" Or Listviewmodel_lijsten.RijCollectie.Item(w).Antwoord = "" Then ' een lege vraag en antwoord sluiten we uit
                        ' A row with an empty question or answer is skipped; the rows after it are
                        ' still written.
                        Continue For
                    End If
                    Invoer_string += vbCrLf
                    ' Each row becomes question=answer, then *h*hint*h* if a hint exists, then
                    ' *f*...*f* with the wrong answers if there are any; for example question
                    ' huis, answer house, hint dak and wrong answers a and b on two lines give
                    ' huis=house*h*dak*h**f*a, b*f*.
                    For i = 1 To 4 ' Voor elke vraag struct, vanaf nummer 1 volgt na elkaar: vraag, antwoord, hint, alle foutieve antwoorden, tijd voor vraag
                        Select Case i - 1
                            Case 0
                                Invoer_string &= Listviewmodel_lijsten.RijCollectie.Item(w).Vraag & "="
                            Case 1
                                Invoer_string &= Listviewmodel_lijsten.RijCollectie.Item(w).Antwoord
                            Case 2
                                If Not Listviewmodel_lijsten.RijCollectie.Item(w).Hint = "" Then
                                    Invoer_string &= "*h*" & Listviewmodel_lijsten.RijCollectie.Item(w).Hint & "*h*"
                                End If
                            Case 3
                                If Not Listviewmodel_lijsten.RijCollectie.Item(w).Collectie_A_antwoorden = "" Then
                                    Invoer_string &= "*f*"
                                    Dim fouten() As String = Split(Listviewmodel_lijsten.RijCollectie.Item(w).Collectie_A_antwoorden, vbCrLf)
                                    For f = 0 To fouten.Length - 1
                                        ' Only the last piece gets the closing *f* instead of the
                                        ' ", " separator, so a single wrong answer a gives
                                        ' *f*a*f*.
                                        If Not f = fouten.Length - 1 Then
                                            Invoer_string &= fouten(f) & ", "
                                        Else
                                            Invoer_string &= fouten(f) & "*f*"
                                        End If
                                    Next
                                End If
                        End Select
                    Next
                Next
            Case "fouten alles" ' Lijst opslaan met alle fouten en geannuleerde rijen
                For w = 0 To (Listviewmodel_lijsten.RijCollectie.Count - 1)
                    ' Rows whose Gemaakte_fouten is exactly "1" are left out. Only an empty
                    ' question skips a row, so a row with only an empty answer is still
                    ' written.
                    If Not Listviewmodel_lijsten.RijCollectie.Item(w).Gemaakte_fouten = "1" Then ' een lege vraag en antwoord, enkaan 'geen fout'sluiten we uit
                        If Listviewmodel_lijsten.RijCollectie.Item(w).Vraag = "" Then
                            Continue For
                        End If
                        Invoer_string += vbCrLf
                        ' The row text is built exactly as in the "alles" case, so files from both
                        ' modes use the same layout.
                        For i = 1 To 4 ' Voor elke vraag struct, vanaf nummer 1 volgt na elkaar: vraag,,hint antwoord, alle foutieve antwoorden, tijd voor vraag
                            Select Case i - 1
                                Case 0
                                    Invoer_string &= Listviewmodel_lijsten.RijCollectie.Item(w).Vraag & "="
                                Case 1
                                    Invoer_string &= Listviewmodel_lijsten.RijCollectie.Item(w).Antwoord
                                Case 2
                                    If Not Listviewmodel_lijsten.RijCollectie.Item(w).Hint = "" Then
                                        Invoer_string &= "*h*" & Listviewmodel_lijsten.RijCollectie.Item(w).Hint & "*h*"
                                    End If
                                Case 3
                                    If Not Listviewmodel_lijsten.RijCollectie.Item(w).Collectie_A_antwoorden = "" Then
                                        Invoer_string &= "*f*"
                                        Dim fouten() As String = Split(Listviewmodel_lijsten.RijCollectie.Item(w).Collectie_A_antwoorden, vbCrLf)
                                        For f = 0 To fouten.Length - 1
                                            If Not f = fouten.Length - 1 Then
                                                Invoer_string &= fouten(f) & ", "
                                            Else
                                                Invoer_string &= fouten(f) & "*f*"
                                            End If
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                Next
            Case "fouten meer" ' Lijst opslaan met rijen die meer dan 5 maal fout zijn gemaakt
                ' A first pass only checks whether any row qualifies, so that when none does,
                ' nothing is written and the rows are kept.
                Dim is_meer_dan_5 As Boolean = False
                For w = 0 To (Listviewmodel_lijsten.RijCollectie.Count - 1)
                    ' The comparison is strict: a row failed exactly five times is not included.
                    If Listviewmodel_lijsten.RijCollectie.Item(w).Aantal_keer_fout > 5 Then
                        is_meer_dan_5 = True
                    End If
                Next
                If Not is_meer_dan_5 Then
                    MessageBox.Show(taal(242, -1) & "5" & taal(243, -1), " ", MessageBoxButton.OK, MessageBoxImage.Exclamation)
                    ' Leaving DoWork early still raises RunWorkerCompleted; Cancel tells it that
                    ' nothing was written, so it keeps the rows.
                    e.Cancel = True
                    Exit Sub
                End If
                For w = 0 To (Listviewmodel_lijsten.RijCollectie.Count - 1)
                    If Listviewmodel_lijsten.RijCollectie.Item(w).Aantal_keer_fout > 5 Then
                        Invoer_string += vbCrLf
                        For i = 1 To 4 ' Voor elke vraag struct, vanaf nummer 1 volgt na elkaar: vraag, antwoord, hint, alle foutieve antwoorden, tijd voor vraag
                            Select Case i - 1
                                Case 0
                                    Invoer_string &= Listviewmodel_lijsten.RijCollectie.Item(w).Vraag & "="
                                Case 1
                                    Invoer_string &= Listviewmodel_lijsten.RijCollectie.Item(w).Antwoord
                                Case 2
                                    If Not Listviewmodel_lijsten.RijCollectie.Item(w).Hint = "" Then
                                        Invoer_string &= "*h*" & Listviewmodel_lijsten.RijCollectie.Item(w).Hint & "*h*"
                                    End If
                                Case 3
                                    If Not Listviewmodel_lijsten.RijCollectie.Item(w).Collectie_A_antwoorden = "" Then
                                        Invoer_string &= "*f*"
                                        Dim fouten() As String = Split(Listviewmodel_lijsten.RijCollectie.Item(w).Collectie_A_antwoorden, vbCrLf)
                                        For f = 0 To fouten.Length - 1
                                            If Not f = fouten.Length - 1 Then
                                                Invoer_string &= fouten(f) & ", "
                                            Else
                                                Invoer_string &= fouten(f) & "*f*"
                                            End If
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                Next
            Case Else '  "fouten X"  ' Lijst opslaan met rijen welke X maal fout zijn gemaakt
                ' The mode is split on a space and the second part is parsed as the count, so
                ' "fouten 3" selects rows whose Aantal_keer_fout is 3. A mode with no space or a
                ' non-numeric second part throws, and the exception reaches the completion handler
                ' as e.Error.
                Dim wat_ As String() = wat.Split(" ")
                Dim fout As Integer = CInt(wat_(1))

                Dim is_X As Boolean = False
                For w = 0 To (Listviewmodel_lijsten.RijCollectie.Count - 1)
                    ' The match is exact here, so a count of 3 does not pick rows failed 4 times.
                    If Listviewmodel_lijsten.RijCollectie.Item(w).Aantal_keer_fout = fout Then
                        is_X = True
                    End If
                Next
                If Not is_X Then
                    MessageBox.Show(taal(242, -1) & fout & taal(243, -1), " ", MessageBoxButton.OK, MessageBoxImage.Exclamation)
                    e.Cancel = True
                    Exit Sub
                End If
                For w = 0 To (Listviewmodel_lijsten.RijCollectie.Count - 1)
                    If Listviewmodel_lijsten.RijCollectie.Item(w).Aantal_keer_fout = fout Then
                        Invoer_string += vbCrLf
                        For i = 1 To 4 ' Voor elke vraag struct, vanaf nummer 1 volgt na elkaar: vraag, antwoord, hint, alle foutieve antwoorden, tijd voor vraag
                            Select Case i - 1
                                Case 0
                                    Invoer_string &= Listviewmodel_lijsten.RijCollectie.Item(w).Vraag & "="
                                Case 1
                                    Invoer_string &= Listviewmodel_lijsten.RijCollectie.Item(w).Antwoord
                                Case 2
                                    If Not Listviewmodel_lijsten.RijCollectie.Item(w).Hint = "" Then
                                        Invoer_string &= "*h*" & Listviewmodel_lijsten.RijCollectie.Item(w).Hint & "*h*"
                                    End If
                                Case 3
                                    If Not Listviewmodel_lijsten.RijCollectie.Item(w).Collectie_A_antwoorden = "" Then
                                        Invoer_string &= "*f*"
                                        Dim fouten() As String = Split(Listviewmodel_lijsten.RijCollectie.Item(w).Collectie_A_antwoorden, vbCrLf)
                                        For f = 0 To fouten.Length - 1
                                            If Not f = fouten.Length - 1 Then
                                                Invoer_string &= fouten(f) & ", "
                                            Else
                                                Invoer_string &= fouten(f) & "*f*"
                                            End If
                                        Next
                                    End If
                            End Select
                        Next
                    End If
                Next
        End Select


        ' Every CrLf, between rows and inside any field, becomes the marker \ENTER/. The whole
        ' list is therefore one line before encoding, and the only real line break in the file is
        ' the one after hoofding.
        Invoer_string = Replace(Invoer_string, vbCrLf, "\ENTER/")

        Dim Invoer_string_hex As String = ""
        Dim j As Integer = -1
        ' Each character's code from Asc is lowered by the beveiligen entry at the same position
        ' and written with Hex, without padding or separator. j always equals i, so beveiligen
        ' needs at least as many entries as the text has characters.
        For i = 0 To (Invoer_string.Length - 1)
            j += 1
            Invoer_string_hex += Hex(Asc(Invoer_string(i)) - (beveiligen(j)))
        Next
        ' The file is the header hoofding, a CrLf, then the encoded text.
        Dim deel_van_opslaan As String = hoofding & vbCrLf & Invoer_string_hex

        ' False means an existing file at locatie_ is overwritten, not appended to.
        Dim sw As New System.IO.StreamWriter(locatie_, False)
        sw.Write(deel_van_opslaan)
        sw.Close()
    End Sub
    Private Sub bgw_lijsten_opslaan_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_lijsten_opslaan.RunWorkerCompleted
        ' A failed save, or an early exit in DoWork, keeps the rows and the open lists. After a
        ' save the open lists and exercise data are reset and all rows are cleared.
        If e.Error IsNot Nothing Then MessageBox.Show(e.Error.Message, "Fout", MessageBoxButton.OK, MessageBoxImage.Exclamation)
        ' The title label goes back to taal(90) on every path, both here and at the end of the
        ' method.
        If e.Error IsNot Nothing Or e.Cancelled Then lbl_titel_tabel.Text = taal(90, -1) : Exit Sub
        lijsten_recetten(0, 2)
        gegevens_oefeningen_recetten()
        Listviewmodel_lijsten.RijCollectie.Clear()

        Select Case wat
            ' After a full save the path is appended to the list of opened files. (1,0) holds
            ' their count and is raised first, so with one file already open the new path goes to
            ' (1,2); Bestanden_inlezen is called afterwards.
            Case "alles" ' Ca alles = "tab"
                lbl_status.Content = taal(244, -1)
                ' Each status message stays for 5000 ms before the status worker sets the label
                ' back.
                status_recetten(5000)
                welke_pagina_nu = 0
                Gegevens_geopende_lijsten(1, 0) += 1
                Gegevens_geopende_lijsten(1, Gegevens_geopende_lijsten(1, 0)) = locatie_
                Bestanden_inlezen()
            ' The error-based saves show their own message but do not add the file to the opened
            ' list.
            Case "fouten alles"
                lbl_status.Content = taal(245, -1)
                status_recetten(5000)
            Case Else
                lbl_status.Content = taal(246, -1)
                status_recetten(5000)
        End Select
        lbl_titel_tabel.Text = taal(90, -1)
    End Sub

    Public Sub Lijst_opslaan(Optional ByVal wat_ As String = "alles", Optional ByVal locatie As String = "")
        ' The title shows taal(102) while saving; the completion handler sets it back to taal(90).
        lbl_titel_tabel.Text = taal(102, -1)
        ' wat and locatie_ are fields read later by DoWork and RunWorkerCompleted, so they must be
        ' set before RunWorkerAsync.
        wat = wat_
        ' A non-empty locatie skips the dialog and saves straight to that path.
        If Not locatie = "" Then
            locatie_ = locatie
        Else
            Dim dialog = New Microsoft.Win32.SaveFileDialog()
            dialog.ValidateNames = True
            dialog.DefaultExt = ".exa"
            ' Only the full save uses filter taal(228); every error-based mode uses taal(247).
            If wat = "alles" Then
                dialog.Filter = taal(228, -1)
            Else
                dialog.Filter = taal(247, -1)
            End If
            dialog.Title = taal(160, -1)
            dialog.RestoreDirectory = True
            dialog.ShowDialog()
            ' FileName stays empty when the dialog is cancelled, so the method returns here
            ' without starting the worker.
            If dialog.FileName = "" Then
                Exit Sub
            End If
            locatie_ = dialog.FileName
        End If
        bgw_lijsten_opslaan.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' tijd is the delay in milliseconds; for example, 5000 keeps a message for five seconds.
    ''' </summary>
    Public Sub status_recetten(ByVal tijd)
        If bgw_status_recetten.IsBusy Then ' Er is al een backgroundworker actief
            bgw_status_recetten.CancelAsync()
        End If
        tijd_recetten_status = tijd
        ' DoWork only sleeps and never reads CancellationPending, so an earlier delay keeps the
        ' worker busy until it ends. RunWorkerAsync then throws InvalidOperationException, the
        ' empty Catch drops it, and the running delay is the one that resets the label.
        Try
            bgw_status_recetten.RunWorkerAsync()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The sleep runs on the worker thread, so the window stays responsive. The label change
    ''' happens in the completed handler, which BackgroundWorker raises on the thread that started
    ''' it.
    ''' </summary>
    Public Sub bgw_status_recetten_Dowork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_status_recetten.DoWork
        System.Threading.Thread.Sleep(tijd_recetten_status)
    End Sub
    Private Sub bgw_status_recetten_Completed(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_status_recetten.RunWorkerCompleted
        ' Runs after every delay, however it ended, and sets the text taal(248) and a black
        ' colour.
        lbl_status.Content = taal(248, -1)
        lbl_status.Foreground = Brushes.Black
    End Sub

    Private Sub Btn_lijst_aanpassen_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles Btn_lijst_aanpassen.Click
        welke_pagina_nu = 0
        ' If (0,0) is "0", a new list is made first so the editor has something to show.
        If Gegevens_geopende_lijsten(0, 0) = "0" Then ' Indien er geen lijsten zijn geopend
            Btn_nieuwe_lijst_Click(sender, e)
        End If

        weergeven_pagina(False, "0")
    End Sub
    Public Sub lijst_voorbereiden_op_oef()
        Listview_lijsten.UpdateLayout()
        For i = 0 To (Listviewmodel_lijsten.RijCollectie.Count - 1)
            ' After a removal the indexes shift and the For bound is stale, so the method calls
            ' itself and scans again from the start. It ends when a full pass finds no row with an
            ' empty question or answer; for example, rows ok, empty, empty, ok take three calls:
            ' two removals and a final clean pass.
            If Listviewmodel_lijsten.RijCollectie.Item(i).Vraag = "" Or Listviewmodel_lijsten.RijCollectie.Item(i).Antwoord = "" Then
                Listviewmodel_lijsten.RijCollectie.RemoveAt(i)
                lijst_voorbereiden_op_oef()
                Exit Sub
            End If
        Next
        ' Only the final clean pass reaches this line, so rangnummers runs once, after all
        ' removals.
        Listviewmodel_lijsten.rangnummers()
    End Sub
    Public Sub oefeningen_starten()
        ' -1 marks that no row is active yet; this value is passed as the current row when the
        ' first question is picked.
        gegevens_oef_actief(0, 0) = -1 ' Reset van de shuffled lijsten
        For i = 0 To (Listviewmodel_lijsten.RijCollectie.Count - 1)
            Listviewmodel_lijsten.RijCollectie.Item(i).Gemaakte_fouten = "" ' Reset van de gemaakt fouten
        Next

        ' welke_pagina_nu selects the exercise page: "1" fill-in, "2" multiple choice, "3"
        ' training. Any other value skips the setup but still shows the page and the percentage.
        Select Case welke_pagina_nu
            Case "1" 'Invullen
                ' (0,0) counts the open lists and (0,1) holds the first one's name; with more than
                ' one list, "..." marks that more follow.
                If Gegevens_geopende_lijsten(0, 0) > 1 Then
                    Lbl_titel_oef_invul.Text = "Oefeningen invullen: " & Gegevens_geopende_lijsten(0, 1) & "..."
                Else
                    Lbl_titel_oef_invul.Text = "Oefeningen invullen: " & Gegevens_geopende_lijsten(0, 1)
                End If
                bepalen_oef_invul()
                punten_weergeven_invul()
            Case "2" ' Meerkeuze
                ' Four rows is the minimum. With three or fewer the method returns before the page
                ' switch and the percentage update.
                If Listviewmodel_lijsten.RijCollectie.Count < 4 Then
                    MessageBox.Show("U kunt de oefeningen niet inoefenen als u minder dan/of 3 rijen hebt ingevuld!")
                    Exit Sub
                End If
                If Gegevens_geopende_lijsten(0, 0) > 1 Then
                    Lbl_titel_oef_meerkeuze.Text = "Oefeningen meerkeuze: " & Gegevens_geopende_lijsten(0, 1) & "..."
                Else
                    Lbl_titel_oef_meerkeuze.Text = "Oefeningen meerkeuze: " & Gegevens_geopende_lijsten(0, 1)
                End If
                bepalen_oef_meerkeuze()
                punten_weergeven_meerkeuze()
            Case "3" ' training
                If Gegevens_geopende_lijsten(0, 0) > 1 Then
                    Lbl_titel_oef_training.Text = "Oefeningen training: " & Gegevens_geopende_lijsten(0, 1) & "..."
                Else
                    Lbl_titel_oef_training.Text = "Oefeningen training: " & Gegevens_geopende_lijsten(0, 1)
                End If
                bepalen_oef_training()
                punten_weergeven_training()

        End Select
        weergeven_pagina(False, "0")
        percentage_weergeven()

    End Sub
    Public Sub bepalen_oef_meerkeuze()
        ' bepalen_nieuwe_oefening gets the page, the current row, the order mode and whether
        ' errors repeat. It returns either "gedaan" or the next row index as text.
        Dim nummer_volgende As String = bepalen_nieuwe_oefening(welke_pagina_nu, gegevens_oef_actief(0, 0), oef_nu_manier, oef_nu_fouten_herhalen)
        If nummer_volgende = "gedaan" Then ' de oefeningen zijn gedaan!
            ' The end message depends on whether the count in (0,2) has reached the sample size
            ' oef_nu_steekproef.
            If gegevens_oef_actief(0, 2) = oef_nu_steekproef Then
                lbl_status.Content = "U hebt " & oef_nu_steekproef & " steekproeven gemaakt!"
                lbl_vrg_oef_meerkeuze.Content = lbl_status.Content
            Else
                lbl_status.Content = "U hebt alle oefeningen gemaakt!"
                lbl_vrg_oef_meerkeuze.Content = lbl_status.Content
            End If
            Dim aantal_keuze_max As String = oef_nu_aantal_keuzes ' Max keuzes
            Dim fouten As String
            Dim fout_herhalen As String
            Dim steekproeven As String
            Dim richting_gebruikt As String
            Dim feedback_gebruiker As String

            ' The following lines build Ja/Nee texts for the result page: feedback counts as on
            ' when oef_nu_manier is -1, and a sample size of "-1" means sampling was off.
            If oef_nu_manier = -1 Then
                feedback_gebruiker = "Ja"
            Else
                feedback_gebruiker = "Nee"
            End If

            If oef_nu_steekproef = "-1" Then
                steekproeven = "Niet actief"
            Else
                steekproeven = oef_nu_steekproef
            End If

            If oef_nu_fouten_herhalen = "1" Then
                fout_herhalen = "Ja"
            Else
                fout_herhalen = "Nee"
            End If

            If oef_nu_spelfouten = "1" Then
                fouten = "Ja"
            Else
                fouten = "Nee"
            End If

            ' The direction is shown with the list's own column headings; for example, order 0
            ' gives the question heading, " > ", then the answer heading.
            Select Case oef_nu_richting
                Case 0 ' Volgorde vraag > antwoord
                    richting_gebruikt = Listviewmodel_lijsten.Vraag & " > " & Listviewmodel_lijsten.Antwoord
                Case 1 ' Omgekeerde volgorde antwoord > vraag
                    richting_gebruikt = Listviewmodel_lijsten.Antwoord & " > " & Listviewmodel_lijsten.Vraag
                Case 2  ' Willekeurig
                    richting_gebruikt = "Willekeurig"
            End Select
            ' 2 is the multiple-choice page number, the same value welke_pagina_nu holds here;
            ' punten_oefeningen(4) and (5) are passed as the score pair.
            resultaatpagina_laden(2, fouten, fout_herhalen, richting_gebruikt, feedback_gebruiker, steekproeven, aantal_keuze_max, punten_oefeningen(4), punten_oefeningen(5))

            ' extras_oefeningen(0) is the child-friendly option. Its percentage is (4)/(5)*100
            ' rounded by CInt, so 7 out of 9 gives 77.8 and then 78; any exception from this block
            ' ends in a message box.
            If extras_oefeningen(0) Then
                Try

                    kindvriendelijke_versie_zeggen(True, CInt(punten_oefeningen(4) / punten_oefeningen(5) * 100))
                Catch ex As Exception
                    MessageBox.Show("Onverwachte error bij kindvriendelijke versie!")
                End Try
            End If
        Else
            ' The chosen row index is kept in (0,0); aanvullen_RBtn_meerkeuze reads it to keep the
            ' correct row out of the wrong choices.
            gegevens_oef_actief(0, 0) = nummer_volgende

            Select Case oef_nu_richting ' Eerst wordt de richting bepaalt
                Case 0 ' Volgorde vraag > antwoord
                    gegevens_oef_actief(0, 1) = "0"
                Case 1 ' Omgekeerde volgorde antwoord > vraag
                    gegevens_oef_actief(0, 1) = "1"
                Case 2  ' Willekeurig
                    Randomize()
                    ' Order 2 draws a direction for each question: Next(0, 2) returns 0 or 1, so
                    ' each direction has an even chance.
                    gegevens_oef_actief(0, 1) = random_.Next(0, 2)
            End Select

            ' Direction "0" shows the question and offers answers, and "1" does the reverse. The
            ' second argument tells aanvullen_RBtn_meerkeuze which column to draw the wrong
            ' choices from.
            If gegevens_oef_actief(0, 1) = "0" Then ' Dan volgen de vraag en antwoorden
                lbl_vrg_oef_meerkeuze.Content = Listviewmodel_lijsten.RijCollectie.Item(gegevens_oef_actief(0, 0)).Vraag
                aanvullen_RBtn_meerkeuze(Listviewmodel_lijsten.RijCollectie.Item(gegevens_oef_actief(0, 0)).Antwoord, "Antwoord")
            Else
                lbl_vrg_oef_meerkeuze.Content = Listviewmodel_lijsten.RijCollectie.Item(gegevens_oef_actief(0, 0)).Antwoord
                aanvullen_RBtn_meerkeuze(Listviewmodel_lijsten.RijCollectie.Item(gegevens_oef_actief(0, 0)).Vraag, "Vraag")
            End If

            ' Via instelligen kopiëren >        lees vraag
            If RCheckbox_vraag.IsChecked = True Then
                ' Content is the question text just set above; it is copied only when the
                ' RCheckbox_vraag option is on.
                My.Computer.Clipboard.SetText(lbl_vrg_oef_meerkeuze.Content)
            End If
            ' The prompt only replaces the idle text "Gereed", so a newer status message is not
            ' overwritten; status_recetten resets it after 3000 ms.
            If lbl_status.Content = "Gereed" Then
                lbl_status.Content = "Selecteer!!"
                status_recetten(3000)
            End If

            Me.Focus() ' Verplaatst focus naar hoofdvenster
        End If

    End Sub

    Public Sub aanvullen_RBtn_meerkeuze(ByVal juiste As String, ByVal nummer_uit_halen As String)
        ' Next(0, n) gives 0 to n-1, so the correct text lands on a random one of the first n
        ' buttons, and its index goes to (1,0) for checking. For example, with 4 choices and index
        ' 2, buttons 0, 1 and 3 get wrong texts and buttons 4 to 8 are collapsed.
        Dim random_willekeurigheid As Integer = random_.Next(0, oef_nu_aantal_keuzes)
        Rbtn_keuze_oef_meerkeuze(random_willekeurigheid).Content = juiste
        gegevens_oef_actief(1, 0) = random_willekeurigheid
        If Not random_willekeurigheid = 0 Then
            For i = 0 To random_willekeurigheid - 1
                Dim nummerke As Integer
                ' A drawn row is drawn again only when it is the active row, so other rows can
                ' appear on several buttons. The loop needs at least two rows to end.
                Do
                    nummerke = random_.Next(0, Listviewmodel_lijsten.RijCollectie.Count)

                    If nummer_uit_halen = "Vraag" Then
                        Rbtn_keuze_oef_meerkeuze(i).Content = Listviewmodel_lijsten.RijCollectie.Item(nummerke).Vraag
                    Else
                        Rbtn_keuze_oef_meerkeuze(i).Content = Listviewmodel_lijsten.RijCollectie.Item(nummerke).Antwoord
                    End If
                Loop While nummerke = gegevens_oef_actief(0, 0)
            Next
        End If
        ' Starts right after the correct button so that button is never overwritten; when the
        ' correct index is the last choice, this loop does not run.
        For i = random_willekeurigheid + 1 To oef_nu_aantal_keuzes - 1
            Dim nummerke As Integer
            Do
                nummerke = random_.Next(0, Listviewmodel_lijsten.RijCollectie.Count)

                If nummer_uit_halen = "Vraag" Then
                    Rbtn_keuze_oef_meerkeuze(i).Content = Listviewmodel_lijsten.RijCollectie.Item(nummerke).Vraag
                Else
                    Rbtn_keuze_oef_meerkeuze(i).Content = Listviewmodel_lijsten.RijCollectie.Item(nummerke).Antwoord
                End If
            Loop While nummerke = gegevens_oef_actief(0, 0)
        Next

        ' Only the first oef_nu_aantal_keuzes buttons are shown and enabled.
        For i = 0 To oef_nu_aantal_keuzes - 1
            Rbtn_keuze_oef_meerkeuze(i).Visibility = Windows.Visibility.Visible
            Rbtn_keuze_oef_meerkeuze(i).IsEnabled = True
        Next

        If Not oef_nu_aantal_keuzes = 9 Then
            ' Buttons from oef_nu_aantal_keuzes up to index 8 are collapsed, except when
            ' oef_nu_aantal_keuzes is 9. The array holds at least nine buttons.
            For i = oef_nu_aantal_keuzes To 8
                Rbtn_keuze_oef_meerkeuze(i).Visibility = Windows.Visibility.Collapsed
            Next
        End If

        ' All nine are cleared so that any button can be picked again, since Checked fires only on
        ' a change to checked. Clearing raises Unchecked rather than Checked, so it does not call
        ' controle_meerkeuze.
        For i = 0 To 8
            Rbtn_keuze_oef_meerkeuze(i).IsChecked = False
        Next
    End Sub

    ''' <summary>
    ''' Each Checked handler passes its button's zero-based index, from button 1 giving 0 to button
    ''' 4 giving 3, matching the index stored in (1,0).
    ''' </summary>
    Private Sub Rbtn_keuze1_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Rbtn_keuze1_oef_meerkeuze.Checked
        controle_meerkeuze(0)
    End Sub
    Private Sub Rbtn_keuze2_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Rbtn_keuze2_oef_meerkeuze.Checked
        controle_meerkeuze(1)
    End Sub
    Private Sub Rbtn_keuze3_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Rbtn_keuze3_oef_meerkeuze.Checked
        controle_meerkeuze(2)
    End Sub
    Private Sub Rbtn_keuze4_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Rbtn_keuze4_oef_meerkeuze.Checked
        controle_meerkeuze(3)
    End Sub

End Class
