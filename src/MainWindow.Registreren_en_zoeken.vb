' Handles registration, the recent-lists list, the exercise ribbon buttons, the language choice,
' saving feedback and searching the list being edited. Registration runs on bgw_registreren:
' DoWork picks a product ID whose page does not yet exist on the server, uploads an HTML page
' under that ID and leaves its outcome in gelukt_registratie. RunWorkerCompleted then reads that
' field on the UI thread to update labels and settings. Search text is copied into
' zoeken_bgw_txt_zoeken_lijst_maken before bgw_zoeken_lijsten_maken starts, and zoeken marks
' matching rows on Listviewmodel_lijsten. Two text boxes show grey placeholder text that is
' swapped out on focus changes.
Imports Microsoft.WindowsAPICodePack
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

    ''' <summary>
    ''' Runs on the worker thread, so its result goes back through the gelukt_registratie field
    ''' rather than through the UI. Any exception anywhere, including in the upload, ends with
    ''' gelukt_registratie = False.
    ''' </summary>
    Public Sub bgw_registreren_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_registreren.DoWork
        Try
            ' A new ID is only generated when none is stored yet, so later registrations reuse the
            ' saved ID and upload to the same remote page name.
            If My.Settings.Product_ID = "" Then
                Try
                    Dim gevonden As Boolean
                    gevonden = False
                    ' Loops until the existence check at the download fails. A successful download
                    ' means a page with that ID already exists, so a new ID is drawn.
                    Do Until gevonden = True
                        My.Settings.Product_ID = ""
                        Dim RndNumber As New Random

                        'genereer 2e staccato
                        Dim number1 As Integer
                        Randomize()
                        ' Each of the three groups is zero-padded to three digits. For example,
                        ' draws of 7, 42 and 305 give "007-042-305". The groups are written in the
                        ' order they are drawn.
                        number1 = RndNumber.Next(0, 1000)
                        If number1 < 100 And number1 > 9 Then
                            My.Settings.Product_ID = "0" + number1.ToString + "-"
                        ElseIf number1 < 10 Then
                            My.Settings.Product_ID = "00" + number1.ToString + "-"
                        Else
                            My.Settings.Product_ID = number1.ToString + "-"
                        End If


                        'genereer 1e staccato
                        Dim number0 As Integer
                        number0 = RndNumber.Next(0, 1000)
                        If number0 < 100 And number0 > 9 Then
                            My.Settings.Product_ID = My.Settings.Product_ID + "0" + number0.ToString + "-"
                        ElseIf number0 < 10 Then
                            My.Settings.Product_ID = My.Settings.Product_ID + "00" + number0.ToString + "-"
                        Else
                            My.Settings.Product_ID = My.Settings.Product_ID + number0.ToString + "-"
                        End If


                        'genereer laatste staccato
                        Dim number2 As Integer
                        number2 = RndNumber.Next(0, 1000)
                        If number2 < 100 And number2 > 9 Then
                            My.Settings.Product_ID = My.Settings.Product_ID + "0" + number2.ToString
                        ElseIf number2 < 10 Then
                            My.Settings.Product_ID = My.Settings.Product_ID + "00" + number2.ToString
                        Else
                            My.Settings.Product_ID = My.Settings.Product_ID + number2.ToString
                        End If

                        'test of dat ID nog niet bestaat
                        Try

                            ' Uses no UI, a 100000 ms timeout and overwrites the temp file. Only
                            ' the outcome matters: an exception is read as "ID not taken yet".
                            My.Computer.Network.DownloadFile(New Uri(plaats_opslaan_registratie + My.Settings.Product_ID.ToString + ".html"), My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/TestProductId.html", "upload_account", get_that.ToString, False, 100000, True)
                        Catch ex As Exception
                            ' When the exception came from having no network, the ID is cleared
                            ' rather than kept, and the loop still ends because gevonden is set
                            ' below.
                            If My.Computer.Network.IsAvailable = False Then
                                My.Settings.Product_ID = ""
                            End If
                            gevonden = True
                        End Try
                    Loop
                Catch ex As Exception
                End Try
            End If
            ' The page body is the two template fields with the product ID placed between them.
            Dim document_inhoud_registratie_item As String = document_inhoud_registratie + My.Settings.Product_ID + document_inhoud_registratie1


            ' Passing False means the temp file is replaced, not appended to. Encoding.Default
            ' writes in the system's ANSI code page.
            My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Registratie.html", document_inhoud_registratie_item, False, System.Text.Encoding.Default)

            ' Uploads to the same address the existence check downloads from, so after this
            ' succeeds the ID counts as taken for any later check.
            My.Computer.Network.UploadFile(My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Registratie.html", plaats_opslaan_registratie + My.Settings.Product_ID + ".html", "upload_account", get_that)
            My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Registratie.html")
            ' Only reached when writing, uploading and deleting all succeeded.
            gelukt_registratie = True
        Catch ex As Exception
            gelukt_registratie = False
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork. Both outcomes store the form fields in Registratie as
    ''' lines joined by vbNewLine. Failure adds a seventh line, "Mislukt!", and success stores six
    ''' lines. The settings are saved and the ribbon is re-enabled in either case.
    ''' </summary>
    Private Sub bgw_registreren_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_registreren.RunWorkerCompleted
        If gelukt_registratie = False Then
            lbl_status_registratie.Content = taal(206)
            My.Settings.Registratie = txt_naam_registratie.Text + vbNewLine + txt_besturingssysteem_registratie.Text + vbNewLine + txt_examorgana_versie_registratie.Text + vbNewLine + txt_email_registratie.Text + vbNewLine + txt_computer_naam_registratie.Text + vbNewLine + txt_leeftijd_registratie.Text + vbNewLine + "Mislukt!"
        Else
            My.Settings.Registratie = txt_naam_registratie.Text + vbNewLine + txt_besturingssysteem_registratie.Text + vbNewLine + txt_examorgana_versie_registratie.Text + vbNewLine + txt_email_registratie.Text + vbNewLine + txt_computer_naam_registratie.Text + vbNewLine + txt_leeftijd_registratie.Text
            lbl_status_registratie.Content = taal(207)
            lbl_status.Content = taal(207)
            ' On success the status label is reset via status_recetten(3000), the start page is
            ' shown and the register button's caption changes.
            status_recetten(3000)
            weergeven_pagina(True)
            Btn_registreren_registreren.Content = taal(194)
        End If
        My.Settings.Save()
        Ribbon.IsEnabled = True
    End Sub


    ''' <summary>
    ''' Forwards to the existing open/add handler with the same sender and event args, so both
    ''' buttons behave identically.
    ''' </summary>
    Private Sub Btn_lijst_openen_toevoegen_lijsten_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_lijst_openen_toevoegen_lijsten.Click
        Btn_lijst_openen_toevoegen_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Recente_lijsten holds one entry per line in the form "part:::part". A line that does not
    ''' split into exactly two parts, such as a trailing empty line, is skipped.
    ''' </summary>
    Public Sub recente_lijsten_weergeven()
        class_verzameling_recente_lijsten.Verzameling_recente_lijsten.Clear()
        Dim regels() As String = Split(My.Settings.Recente_lijsten, vbNewLine)
        For i = 0 To regels.Length - 1
            Dim delen() As String = Split(regels(i), ":::")
            If delen.Length <> 2 Then
            Else
                class_verzameling_recente_lijsten.AddNew_recent_bestand(delen(0), delen(1))
            End If
        Next
        ' An empty result shows a single "Geen" placeholder entry. Its location " " will not exist
        ' as a file, so double-clicking it only shows the "not available" message.
        If class_verzameling_recente_lijsten.Verzameling_recente_lijsten.Count = 0 Then
            class_verzameling_recente_lijsten.AddNew_recent_bestand("Geen", " ")
        ElseIf class_verzameling_recente_lijsten.Verzameling_recente_lijsten.Count > 10 Then
            My.Settings.Recente_lijsten = ""
            For i = class_verzameling_recente_lijsten.Verzameling_recente_lijsten.Count - 10 To regels.Length - 1
                My.Settings.Recente_lijsten = My.Settings.Recente_lijsten + regels(i) + vbNewLine
            Next
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the entry by the grid's SelectedIndex, so grid rows must match the collection
    ''' order. With no selection the index is -1, and the exception is swallowed.
    ''' </summary>
    Private Sub MouseDoubleClick_recente_lijsten(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Try
            If My.Computer.FileSystem.FileExists(class_verzameling_recente_lijsten.Verzameling_recente_lijsten(Grid_recentelijsten.SelectedIndex).Locatie) = False Then
                MessageBox.Show("De lijst is niet langer beschikbaar!")
            Else
                ' Opens the list through nieuw_venster and minimises this window instead of
                ' loading the list here.
                My.Application.nieuw_venster(class_verzameling_recente_lijsten.Verzameling_recente_lijsten(Grid_recentelijsten.SelectedIndex).Locatie)
                Me.WindowState = WindowState.Minimized
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Btn_Qact_home_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_Qact_home.Click
        weergeven_pagina(True)
        ' Shows the start page and selects the ribbon's first tab.
        Ribbon.SelectedItem = Ribbon.Items.Item(0)
    End Sub

    Private Sub Btn_oefening_pauzeren_ribon_leren_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_oefening_pauzeren_ribon_leren.Click
        Timer_oefeningen.Stop()
        ' Stopping the timer freezes the elapsed time. The suffix is appended to the label, and
        ' resuming does not remove it here.
        lbl_tijd_oefeningen.Content &= " gepauzeerd"
    End Sub

    Private Sub Btn_oefening_hervatten_ribon_leren_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_oefening_hervatten_ribon_leren.Click
        Timer_oefeningen.Start()
    End Sub

    ''' <summary>
    ''' Converts the current exercise options into display strings for resultaatpagina_laden. Note
    ''' that oef_nu_manier is compared to the number -1, while the sample and flag options are
    ''' compared to the strings "-1" and "1".
    ''' </summary>
    Private Sub Btn_oefening_stoppen_ribon_leren_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_oefening_stoppen_ribon_leren.Click
        Dim aantalkeuzes As String = oef_nu_aantal_keuzes
        Dim richting As String
        Dim steekproef As String
        Dim herhalen_fouten As String
        Dim spelfouten As String
        Dim manier As String

        If oef_nu_manier = -1 Then
            manier = "Ja"
        Else
            manier = "Nee"
        End If
        If oef_nu_steekproef = "-1" Then
            steekproef = "Niet actief"
        Else
            steekproef = oef_nu_steekproef
        End If

        If oef_nu_fouten_herhalen = "1" Then
            herhalen_fouten = "Ja"
        Else
            herhalen_fouten = "Nee"
        End If
        If oef_nu_spelfouten = "1" Then
            spelfouten = "Ja"
        Else
            spelfouten = "Nee"
        End If

        ' Directions 0 and 1 use the list's question and answer headers in opposite orders, and 2
        ' is shown as random. Any other value leaves richting unassigned.
        Select Case oef_nu_richting
            Case 0
                richting = Listviewmodel_lijsten.Vraag + " > " + Listviewmodel_lijsten.Antwoord
            Case 1
                richting = Listviewmodel_lijsten.Antwoord + " > " + Listviewmodel_lijsten.Vraag
            Case 2
                richting = "Willekeurig"
        End Select

        '0 > invullen
        '1 > training
        '2 > meerkeuze
        Dim welke_oef As String
        ' The visible exercise page decides the type and is checked in the order fill-in, multiple
        ' choice, training. The String variable receives the text of the number, "0", "2" or "1".
        ' If no page is visible it stays unassigned.
        If Pagina_leren_invullen.Visibility = Windows.Visibility.Visible Then
            welke_oef = 0
        ElseIf Pagina_leren_meerkeuze.Visibility = Windows.Visibility.Visible Then
            welke_oef = 2

        ElseIf Pagina_leren_training.Visibility = Windows.Visibility.Visible Then
            welke_oef = 1
        End If
        ' welke_pagina_nu is set to "3" before the results page is loaded.
        welke_pagina_nu = "3"
        resultaatpagina_laden(welke_oef, spelfouten, herhalen_fouten, richting, manier, steekproef, aantalkeuzes, punten_oefeningen(4), punten_oefeningen(5))

    End Sub

    ''' <summary>
    ''' Maps the selected item to a language index by comparing its Content with the first seven
    ''' items of Ribbon_GAllery_taal_aantal. Select Case takes the first equal item, so duplicate
    ''' contents resolve to the lower index. If nothing matches, Taal keeps its old value but is
    ''' still saved and reloaded.
    ''' </summary>
    Private Sub RibbonGAllery_taal_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles RibbonGAllery_taal.SelectionChanged
        Dim taal_gekozen As Microsoft.Windows.Controls.Ribbon.RibbonGalleryItem
        taal_gekozen = RibbonGAllery_taal.SelectedItem
        Dim taal_1 As Microsoft.Windows.Controls.Ribbon.RibbonGalleryItem
        taal_1 = Ribbon_GAllery_taal_aantal.Items(0)
        Dim taal_2 As Microsoft.Windows.Controls.Ribbon.RibbonGalleryItem
        taal_2 = Ribbon_GAllery_taal_aantal.Items(1)
        Dim taal_3 As Microsoft.Windows.Controls.Ribbon.RibbonGalleryItem
        taal_3 = Ribbon_GAllery_taal_aantal.Items(2)
        Dim taal_4 As Microsoft.Windows.Controls.Ribbon.RibbonGalleryItem
        taal_4 = Ribbon_GAllery_taal_aantal.Items(3)
        Dim taal_5 As Microsoft.Windows.Controls.Ribbon.RibbonGalleryItem
        taal_5 = Ribbon_GAllery_taal_aantal.Items(4)
        Dim taal_6 As Microsoft.Windows.Controls.Ribbon.RibbonGalleryItem
        taal_6 = Ribbon_GAllery_taal_aantal.Items(5)
        Dim taal_7 As Microsoft.Windows.Controls.Ribbon.RibbonGalleryItem
        taal_7 = Ribbon_GAllery_taal_aantal.Items(6)

        Select Case taal_gekozen.Content
            Case taal_1.Content
                My.Settings.Taal = 0
            Case taal_2.Content
                My.Settings.Taal = 1
            Case taal_3.Content
                My.Settings.Taal = 2
            Case taal_4.Content
                My.Settings.Taal = 3
            Case taal_5.Content
                My.Settings.Taal = 4
            Case taal_6.Content
                My.Settings.Taal = 5
            Case taal_7.Content
                My.Settings.Taal = 6
        End Select

        ' The setting is saved first, and then taalpakketten_laden and taal_initialiseren run in
        ' that order.
        My.Settings.Save()
        taalpakketten_laden()
        taal_initialiseren()
    End Sub

    Private Sub txt_Opmerking_feedback_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles txt_Opmerking_feedback.LostFocus
        ' An empty box gets taal entry 154 as light-grey placeholder text.
        If txt_Opmerking_feedback.Text = Nothing Then
            txt_Opmerking_feedback.Text = taal(154)
            txt_Opmerking_feedback.Foreground = Brushes.LightGray
        End If
    End Sub

    Private Sub txt_Opmerking_feedback_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles txt_Opmerking_feedback.GotFocus
        ' Only the exact placeholder is cleared on focus. Text the user typed stays, unless it
        ' happens to equal the placeholder.
        If txt_Opmerking_feedback.Text = taal(154) Then
            txt_Opmerking_feedback.Text = Nothing
            txt_Opmerking_feedback.Foreground = Brushes.Black
        End If
    End Sub
    Private Sub Btn_save_feedback_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_save_feedback.Click
        Dim bestandsnaam As Object
        Dim dlg As New Microsoft.Win32.SaveFileDialog
        dlg.DefaultExt = ".html"
        dlg.Filter = "Examorgana 13-feedback (html)|*.html"
        dlg.Title = taal(160)
        ' The dialog result is ignored. On cancel FileName stays empty, which VB treats as equal
        ' to Nothing, so the Else branch is skipped.
        dlg.ShowDialog()
        bestandsnaam = dlg.FileName
        Try
            If bestandsnaam = Nothing Then

            Else
                ' CopyFile without overwrite throws when the target exists, so the file is deleted
                ' first. If deleting fails, the copy throws and taal entry 159 is shown.
                If My.Computer.FileSystem.FileExists(bestandsnaam) = True Then
                    Try
                        My.Computer.FileSystem.DeleteFile(bestandsnaam)
                    Catch ex As Exception
                    End Try
                End If
                ' LocalPath decodes every escape, so the source is the page's own local path.
                My.Computer.FileSystem.CopyFile(Webbrowser_feedback_antwoord.Source.LocalPath, bestandsnaam)

                Try
                    ' Opens the saved file with its default handler. A failure here is ignored
                    ' because the file has already been saved.
                    Process.Start(bestandsnaam)
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            MessageBox.Show(taal(159))
        End Try
    End Sub


    Private Sub lbl_hyperlink_website_over_examorgana_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles lbl_hyperlink_website_over_examorgana.MouseDown
        ' Checks connectivity first so the user gets a clear message instead of a failed launch.
        If My.Computer.Network.IsAvailable = False Then
            MessageBox.Show("Op dit moment hebt u geen internetverbinding! Gelieve het later nog eens te proberen!", "Geen internetverbinding", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            Try
                ' Late-bound WScript.Shell COM object whose Run hands the address to the system's
                ' default handler.
                Dim shell As Object = CreateObject("WScript.Shell")
                With shell
                    .Run("http://www.website.example/")
                End With
                shell = Nothing
            Catch ex As Exception
                MessageBox.Show("Het lukt examorgana 13 niet om de webiste weer te geven. U kunt deze zelf openen door te surfen naar 'http://www.website.example/'", "Fout", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Shared by GotFocus and LostFocus, and branches on IsFocused at the moment the event fires.
    ''' On focus, any of the three taal(107, 0..2) variants is cleared. On blur, an empty box gets
    ''' taal(107) in grey.
    ''' </summary>
    Public Sub grijze_tekst_txt_zoeken_lijst_maken()
        If Txt_zoeken_lijst_maken.IsFocused Then
            If Txt_zoeken_lijst_maken.Text = taal(107, 0) Or Txt_zoeken_lijst_maken.Text = taal(107, 1) Or Txt_zoeken_lijst_maken.Text = taal(107, 2) Then
                Txt_zoeken_lijst_maken.Text = ""
            End If
            Txt_zoeken_lijst_maken.Foreground = Brushes.Black
        Else
            If Txt_zoeken_lijst_maken.Text = "" Then
                Txt_zoeken_lijst_maken.Text = taal(107)
                Txt_zoeken_lijst_maken.Foreground = Brushes.Gray
            End If
        End If

    End Sub
    Private Sub Txt_zoeken_lijst_maken_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Txt_zoeken_lijst_maken.LostFocus
        grijze_tekst_txt_zoeken_lijst_maken()
    End Sub
    Private Sub Txt_zoeken_lijst_maken_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Txt_zoeken_lijst_maken.GotFocus
        grijze_tekst_txt_zoeken_lijst_maken()
    End Sub

    ''' <summary>
    ''' Sets Gezocht_op first. Empty input, or input equal to the placeholder, shows every row and
    ''' sets Gevonden_overeenkomsten to -1. Otherwise all rows are hidden and only matching rows are
    ''' made visible.
    ''' </summary>
    Sub zoeken(ByVal gegeven_zoeken As String)
        Try
            Listviewmodel_lijsten.Gezocht_op = gegeven_zoeken
            If gegeven_zoeken = Nothing Or gegeven_zoeken.ToString = taal(107) Then
                Listviewmodel_lijsten.zoeken_alles_weergeven() 'je wist de zoekbalk > dus alles weergeven
                Listviewmodel_lijsten.Gevonden_overeenkomsten = -1
            Else 'geef in hetcollum de rijen weer waarop het gevonden is
                Listviewmodel_lijsten.zoeken_alles_verbergen()
                Dim rijen As Integer = 0
                Dim overeenkomsten As Integer = 0

                ' Each row's Antwoord, Vraag, Hint and Collectie_A_antwoorden are searched
                ' case-insensitively, because CompareMethod.Text is used. Each column has its own
                ' Try, so a field that throws on ToString just counts as no match.
                For i = 0 To Listviewmodel_lijsten.RijCollectie.Count - 1
                    Dim gevonden As Boolean = False
                    For c = 0 To 3
                        Select Case c
                            Case 0
                                Try
                                    If InStr(Listviewmodel_lijsten.RijCollectie(i).Antwoord.ToString, gegeven_zoeken.ToString, CompareMethod.Text) > 0 Then
                                        Listviewmodel_lijsten.RijCollectie(i).Zoeken = Visibility.Visible
                                        ' Matches are counted per column and rows once. For
                                        ' example, searching "hu" in a row with Antwoord "Huis"
                                        ' and Hint "het huis" adds 2 matches and 1 row.
                                        overeenkomsten = overeenkomsten + 1
                                        gevonden = True
                                    End If
                                Catch ex As Exception
                                End Try

                            Case 1
                                Try

                                    If InStr(Listviewmodel_lijsten.RijCollectie(i).Vraag.ToString, gegeven_zoeken.ToString, CompareMethod.Text) > 0 Then
                                        Listviewmodel_lijsten.RijCollectie(i).Zoeken = Visibility.Visible
                                        overeenkomsten = overeenkomsten + 1
                                        gevonden = True
                                    End If
                                Catch ex As Exception
                                End Try

                            Case 2
                                Try

                                    If InStr(Listviewmodel_lijsten.RijCollectie(i).Hint.ToString, gegeven_zoeken.ToString, CompareMethod.Text) > 0 Then
                                        Listviewmodel_lijsten.RijCollectie(i).Zoeken = Visibility.Visible
                                        overeenkomsten = overeenkomsten + 1
                                        gevonden = True
                                    End If
                                Catch ex As Exception
                                End Try

                            Case 3
                                Try
                                    If InStr(Listviewmodel_lijsten.RijCollectie(i).Collectie_A_antwoorden.ToString, gegeven_zoeken.ToString, CompareMethod.Text) > 0 Then
                                        Listviewmodel_lijsten.RijCollectie(i).Zoeken = Visibility.Visible
                                        overeenkomsten = overeenkomsten + 1
                                        gevonden = True
                                    End If
                                Catch ex As Exception
                                End Try
                                ' Sits in the last column's case, so each row is counted at most
                                ' once, after all four columns have been checked.
                                If gevonden = True Then
                                    'rijen gevonden verhogen met 1
                                    rijen = rijen + 1
                                End If

                        End Select
                    Next
                Next
                Listviewmodel_lijsten.Gevonden_overeenkomsten = overeenkomsten
                Listviewmodel_lijsten.Gevonden_rijen = rijen
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Txt_zoeken_lijst_maken_TextChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles Txt_zoeken_lijst_maken.TextChanged
        ' While the worker is busy, the new text does not start a search and is not queued.
        ' Otherwise the text is copied into a field first, so the worker reads a string rather
        ' than the control.
        If bgw_zoeken_lijsten_maken.IsBusy = True Then
        Else
            zoeken_bgw_txt_zoeken_lijst_maken = Txt_zoeken_lijst_maken.Text
            bgw_zoeken_lijsten_maken.RunWorkerAsync()
        End If
    End Sub


End Class
