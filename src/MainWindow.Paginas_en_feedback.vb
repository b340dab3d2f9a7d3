Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports System.IO.File
Imports System.IO.Path
Imports System.Net.Mail
Imports Microsoft.WindowsAPICodePack.Shell
Imports System.ComponentModel
Imports System.ComponentModel.DescriptionAttribute
Imports System.Drawing.Printing
Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

    ''' <summary>
    ''' Each of these six handlers passes its button's 1-based number to downloaden_update_stem,
    ''' which subtracts one to index the shared label, button and gedownload arrays.
    ''' </summary>
    Private Sub btn_download_stem_5_Click(sender As Object, e As RoutedEventArgs) Handles btn_download_stem_5.Click
        downloaden_update_stem(5)
    End Sub

    Private Sub btn_download_stem_6_Click(sender As Object, e As RoutedEventArgs) Handles btn_download_stem_6.Click
        downloaden_update_stem(6)
    End Sub

    Private Sub btn_download_stem_7_Click(sender As Object, e As RoutedEventArgs) Handles btn_download_stem_7.Click
        downloaden_update_stem(7)
    End Sub

    Private Sub btn_download_stem_8_Click(sender As Object, e As RoutedEventArgs) Handles btn_download_stem_8.Click
        downloaden_update_stem(8)
    End Sub

    Private Sub btn_download_stem_9_Click(sender As Object, e As RoutedEventArgs) Handles btn_download_stem_9.Click
        downloaden_update_stem(9)
    End Sub

    Private Sub btn_download_stem_10_Click(sender As Object, e As RoutedEventArgs) Handles btn_download_stem_10.Click
        downloaden_update_stem(10)
    End Sub
    ''' <summary>
    ''' The first click on a download button downloads the installer, and the next click runs it.
    ''' While the worker is busy, a click only shows a status message and is not queued. Because of
    ''' this, welke_stem_update_downloaden cannot change while DoWork and RunWorkerCompleted still
    ''' read it.
    ''' </summary>
    Public Sub downloaden_update_stem(stem)
        If bgw_downloaden_uitbreidingen.IsBusy = True Then
            lbl_status_download_stem_i(stem - 1).Content = taal(125)
        Else
            ' The gedownload flag is set by RunWorkerCompleted after a successful download, so
            ' only an installer already fetched in this session is started.
            If gedownload(stem - 1) = True Then
                ' This path matches the one DoWork writes. For stem 7, the index is 6 and both use
                ' "Stem 7.msi" under the Uitbreidingen folder.
                Process.Start(plaats_opslaan_tijdelijke_bestanden & "/Uitbreidingen/Stem " & CInt(stem) & ".msi")
                lbl_status_download_stem_i(stem - 1).Content = taal(141)
                btn_download_stem_i(stem - 1).Visibility = Windows.Visibility.Hidden
                prgbar_installeren_uitbreidingen.IsIndeterminate = True
                prgbar_installeren_uitbreidingen.Foreground = Brushes.Gold
            Else
                ' The index is kept in a field rather than passed to RunWorkerAsync, so DoWork and
                ' RunWorkerCompleted both read it from here.
                welke_stem_update_downloaden = stem - 1
                lbl_status_download_stem_i(stem - 1).Content = taal(126)
                prgbar_installeren_uitbreidingen.IsIndeterminate = True
                prgbar_installeren_uitbreidingen.Foreground = Brushes.Lime
                bgw_downloaden_uitbreidingen.RunWorkerAsync()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This runs on the worker thread and touches no control. It reports its outcome only through
    ''' gelukt_uitbreidingen.
    ''' </summary>
    Public Sub bgw_downloaden_uitbreidingen_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_downloaden_uitbreidingen.DoWork
        Try
            ' The source address is column 1 of the chosen row. No UI is shown, the connection
            ' timeout is 10,000,000 ms, and an existing file of the same name is overwritten.
            My.Computer.Network.DownloadFile(info_uitbreidingen_updates(welke_stem_update_downloaden, 1), plaats_opslaan_tijdelijke_bestanden & "/Uitbreidingen/Stem " & welke_stem_update_downloaden + 1 & ".msi", "", "", False, 10000000, True)
            gelukt_uitbreidingen = True
        Catch ex As Exception
            ' Every exception is caught here, so e.Error in RunWorkerCompleted stays empty and
            ' this flag is the only failure signal.
            gelukt_uitbreidingen = False
        End Try
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started it, so the labels, button and bar
    ''' can be changed directly.
    ''' </summary>
    Private Sub bgw_downloaden_uitbreidingen_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_downloaden_uitbreidingen.RunWorkerCompleted
        If gelukt_uitbreidingen = True Then
            lbl_status_download_stem_i(welke_stem_update_downloaden).Content = taal(129)
            btn_download_stem_i(welke_stem_update_downloaden).Content = taal(128)
            ' Setting the flag makes the next click on this button run the installer instead of
            ' downloading it again.
            gedownload(welke_stem_update_downloaden) = True
            prgbar_installeren_uitbreidingen.IsIndeterminate = False
            prgbar_installeren_uitbreidingen.Foreground = Brushes.Gold
        Else
            lbl_status_download_stem_i(welke_stem_update_downloaden).Content = taal(130)
            btn_download_stem_i(welke_stem_update_downloaden).Content = taal(132)
            ' Clearing the flag makes the next click retry the download.
            gedownload(welke_stem_update_downloaden) = False
            prgbar_installeren_uitbreidingen.IsIndeterminate = False
            prgbar_installeren_uitbreidingen.Foreground = Brushes.Red
        End If
    End Sub

    ''' <summary>
    ''' Every page is collapsed first, so at most one main page is visible, plus Pagina_procenten
    ''' for the exercise and result pages. With bepaald False, the page comes from welke_pagina_nu
    ''' and welke_pagina is ignored.
    ''' </summary>
    Public Sub weergeven_pagina(Optional ByVal bepaald As Boolean = False, Optional ByVal welke_pagina As String = "0")


        Pagina_leren_invullen.Visibility = Windows.Visibility.Collapsed
        Pagina_leren_training.Visibility = Windows.Visibility.Collapsed
        Pagina_lijsten_maken.Visibility = Windows.Visibility.Collapsed
        Pagina_leren_meerkeuze.Visibility = Windows.Visibility.Collapsed
        Pagina_opstarten.Visibility = Windows.Visibility.Collapsed
        Pagina_Resultaten.Visibility = Windows.Visibility.Collapsed
        Pagina_updates.Visibility = Windows.Visibility.Collapsed
        Pagina_feedback.Visibility = Windows.Visibility.Collapsed
        Pagina_procenten.Visibility = Windows.Visibility.Collapsed
        Pagina_converter.Visibility = Windows.Visibility.Collapsed
        Pagina_over_examorgana.Visibility = Windows.Visibility.Collapsed
        Pagina_oefeningen_starten.Visibility = Windows.Visibility.Collapsed
        Pagina_registratie.Visibility = Windows.Visibility.Collapsed
        RCTab_converter.Visibility = Windows.Visibility.Collapsed
        ' One fade-in of Opacity from 0 to 1 over 0.3 seconds is built each call. Each case points
        ' it at its own page by name and starts it on that page, and only when the Animatie
        ' setting is on.
        Dim animatie As New DoubleAnimation
        animatie.From = 0.0
        animatie.To = 1.0
        animatie.Duration = New Duration(TimeSpan.FromSeconds(0.3))
        animatie.AutoReverse = False
        Dim fadeInStoryboard As New Storyboard()
        fadeInStoryboard.Children.Add(animatie)
        Storyboard.SetTargetProperty(animatie, New PropertyPath(Control.OpacityProperty))

        Dim te_tonen_pagina As String
        Dim registratie_gegevens() As String
        If bepaald = False Then
            te_tonen_pagina = welke_pagina_nu
        Else
            te_tonen_pagina = welke_pagina
        End If

        ' The home button shows for every page except the start page, which collapses it again.
        Btn_statusbar_home.Visibility = Windows.Visibility.Visible
        ' Case "" is tested first as a string. The later cases compare the value numerically, so
        ' "4" and 4 both match Case 4. A value outside 0 to 10 leaves every page collapsed.
        Select Case te_tonen_pagina

            Case ""

                Pagina_opstarten.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_opstarten.Name)
                    fadeInStoryboard.Begin(Pagina_opstarten)
                End If
                Btn_statusbar_home.Visibility = Windows.Visibility.Collapsed

            Case 0
                Pagina_lijsten_maken.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_lijsten_maken.Name)
                    fadeInStoryboard.Begin(Pagina_lijsten_maken)
                End If
            Case 1
                Pagina_leren_invullen.Visibility = Windows.Visibility.Visible
                ' The percentage panel also shows on the multiple-choice, training and results
                ' pages, where percentage_weergeven keeps it current.
                Pagina_procenten.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_leren_invullen.Name)
                    fadeInStoryboard.Begin(Pagina_leren_invullen)
                End If

            Case 2
                Pagina_leren_meerkeuze.Visibility = Windows.Visibility.Visible
                Pagina_procenten.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_leren_meerkeuze.Name)
                    fadeInStoryboard.Begin(Pagina_leren_meerkeuze)
                End If
            Case 3
                Pagina_leren_training.Visibility = Windows.Visibility.Visible
                Pagina_procenten.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_leren_training.Name)
                    fadeInStoryboard.Begin(Pagina_leren_training)
                End If
            Case 4
                Pagina_updates.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_updates.Name)
                    fadeInStoryboard.Begin(Pagina_updates)
                End If
            Case 5
                Pagina_feedback.Visibility = Windows.Visibility.Visible
                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_feedback.Name)
                    fadeInStoryboard.Begin(Pagina_feedback)
                End If
                registratie_gegevens = Split(My.Settings.Registratie, vbNewLine)
                If registratie_gegevens.Length = 6 Then

                    lbl_titel_registrie.Text = taal(196)
                    txt_naam_registratie.Text = registratie_gegevens(0)
                    txt_besturingssysteem_registratie.Text = My.Computer.Info.OSFullName
                    txt_examorgana_versie_registratie.Text = My.Application.huidige_versie
                    txt_email_registratie.Text = registratie_gegevens(3)
                    txt_leeftijd_registratie.Text = registratie_gegevens(5)
                    txt_computer_naam_registratie.Text = My.Computer.Name
                Else
                    ' Without a valid registration, only the title changes. The registration boxes
                    ' keep whatever text they already had.
                    lbl_titel_registrie.Text = taal(197)
                End If

                ' The feedback name and email are copied from the registration boxes and locked,
                ' so feedback carries the registered identity. If these are empty, the send
                ' handler stops and marks them red.
                txt_naam_feedback.Content = txt_naam_registratie.Text
                txt_naam_feedback.IsEnabled = False
                txt_Email_feedback.Content = txt_email_registratie.Text
                txt_Email_feedback.IsEnabled = False

            Case 6
                Pagina_converter.Visibility = Windows.Visibility.Visible
                RCTab_converter.Visibility = Windows.Visibility.Visible
                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_converter.Name)
                    fadeInStoryboard.Begin(Pagina_converter)
                End If
            Case 7
                Pagina_Resultaten.Visibility = Windows.Visibility.Visible
                Pagina_procenten.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_Resultaten.Name)
                    fadeInStoryboard.Begin(Pagina_Resultaten)
                End If
                timer_oefeningen_starten(True)
            Case 8
                Pagina_over_examorgana.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_over_examorgana.Name)
                    fadeInStoryboard.Begin(Pagina_over_examorgana)
                End If
            Case 9
                Pagina_oefeningen_starten.Visibility = Windows.Visibility.Visible

                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_oefeningen_starten.Name)
                    fadeInStoryboard.Begin(Pagina_oefeningen_starten)
                End If
            Case 10
                Pagina_registratie.Visibility = Windows.Visibility.Visible
                If My.Settings.Animatie = True Then
                    Storyboard.SetTargetName(animatie, Pagina_registratie.Name)
                    fadeInStoryboard.Begin(Pagina_registratie)
                End If
        End Select
    End Sub

    Private Sub Ribbon_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles Ribbon.SelectionChanged


        ' A group is collapsed only when none of its tabs is the selected one: collapsing the
        ' selected tab makes the Ribbon select its first tab again.
        If Ribbon.SelectedIndex < 2 Or Ribbon.SelectedIndex > 4 Then RCTab_extras_oefeningen.Visibility = Windows.Visibility.Collapsed
        If Ribbon.SelectedIndex <> 5 Then RCTab_afdrukken.Visibility = Windows.Visibility.Collapsed
        ' Cases 0, 1 and 6 to 8 do nothing, because both groups were already collapsed above for
        ' those tabs.
        Select Case Ribbon.SelectedIndex

            Case 0
            Case 1

            Case 2
                RCTab_extras_oefeningen.Visibility = Windows.Visibility.Visible
            Case 3
                RCTab_extras_oefeningen.Visibility = Windows.Visibility.Visible
            Case 4
                RCTab_extras_oefeningen.Visibility = Windows.Visibility.Visible
            Case 5
                RCTab_afdrukken.Visibility = Windows.Visibility.Visible
            Case 6

            Case 7
            Case 8

        End Select
    End Sub

    ''' <summary>
    ''' The ribbon switches to tab 6 and the updates page is shown before the update handler runs,
    ''' so its result appears on a visible page.
    ''' </summary>
    Private Sub btn_controleren_op_updates_opstartscherm_Click(sender As Object, e As RoutedEventArgs) Handles btn_controleren_op_updates_opstartscherm.Click
        Ribbon.SelectedIndex = 6
        weergeven_pagina(True, 4)
        Btn_updates_Click(sender, e)

    End Sub


    Private Sub Btn_QACT_openen_Click(sender As Object, e As RoutedEventArgs) Handles Btn_QACT_openen.Click
        Btn_lijst_openen_bestand_Click(sender, e)
    End Sub

    Private Sub Btn_QACT_opslaan_Click(sender As Object, e As RoutedEventArgs) Handles Btn_QACT_opslaan.Click
        ' Slot (1, 0) holds the count of open lists. With exactly one, it is saved straight to its
        ' path in (1, 1). With none or several, the Save As handler is used instead.
        If Gegevens_geopende_lijsten(1, 0) = "1" Then
            Lijst_opslaan("alles", Gegevens_geopende_lijsten(1, 1))
        Else
            Btn_opslaan_actieve_lijsten_Click(sender, e)
        End If
        status_recetten(2000)
    End Sub

    Private Sub Btn_QACT_opslaan_als_Click(sender As Object, e As RoutedEventArgs) Handles Btn_QACT_opslaan_als.Click

        Btn_opslaan_actieve_lijsten_Click(sender, e)
    End Sub


    ''' <summary>
    ''' The startup entry for the current screen is either empty (nothing is done), "nieuwelijst" (a
    ''' new list is made), or file paths joined by "$$$".
    ''' </summary>
    Public Sub inlezen_bestand_nieuw_venster()
        Dim afzonderlijke_mogelijkheden() As String
        If My.Application.vensters_opstart(My.Application.scherm_nu) = "" Then Exit Sub
        If My.Application.vensters_opstart(My.Application.scherm_nu) = "nieuwelijst" Then Btn_nieuwe_lijst_Click(Me, Nothing) : Exit Sub
        afzonderlijke_mogelijkheden = Split(My.Application.vensters_opstart(My.Application.scherm_nu), "$$$")
        For i = 0 To afzonderlijke_mogelijkheden.Length - 1
            If My.Computer.FileSystem.FileExists(afzonderlijke_mogelijkheden(i)) Then
                ' The count is raised before it is used as an index, so paths fill (1, 1), (1, 2)
                ' and onward. For example, two existing files after a count of 0 land in slots 1
                ' and 2, and the count ends at 2.
                Gegevens_geopende_lijsten(1, 0) += 1
                Gegevens_geopende_lijsten(1, Gegevens_geopende_lijsten(1, 0)) = afzonderlijke_mogelijkheden(i)
            Else
                ' A missing file is reported and skipped without changing the count.
                MessageBox.Show(afzonderlijke_mogelijkheden(i) & taal(223), taal(124), MessageBoxButton.OK, MessageBoxImage.Error)
            End If
        Next
        ' Bestanden_inlezen runs once after the loop, even when no file was added.
        Bestanden_inlezen()
    End Sub

    Private Sub Btn_feedback_Click(sender As Object, e As RoutedEventArgs) Handles Btn_feedback.Click
        weergeven_pagina(True, 5)
    End Sub

    Private Sub btn_verzenden_feedback_Click(sender As Object, e As RoutedEventArgs) Handles btn_verzenden_feedback.Click
        ' The checks run in order: name, email, then comment. The first empty field turns red and
        ' stops the send.
        If txt_naam_feedback.Content = "" Then
            txt_naam_feedback.Background = Brushes.Red
            Exit Sub
        End If
        If txt_Email_feedback.Content = "" Then
            txt_Email_feedback.Background = Brushes.Red
            Exit Sub
        End If
        If txt_Opmerking_feedback.Text = "" Then
            txt_Opmerking_feedback.Background = Brushes.Red
            Exit Sub
        End If
        Lbl_titel_feedback.Text = taal(161)

        ' A second send while one is running only shows a message, so the shared fields below are
        ' not overwritten mid-send.
        If bgw_feedback_verzenden.IsBusy = True Then
            Lbl_titel_feedback.Text = taal(162)
            Exit Sub
        Else
            ' The values are copied into fields here because the worker thread must not read WPF
            ' controls. tijd is the current time of day.
            naam = txt_naam_feedback.Content
            email = txt_Email_feedback.Content
            opmerking = txt_Opmerking_feedback.Text
            tijd = TimeOfDay
            bgw_feedback_verzenden.RunWorkerAsync()
        End If
    End Sub
    Private Sub bgw_verzenden_feedback_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_feedback_verzenden.RunWorkerCompleted
        ' The worker's reply is shown as it is. Only the taal(163) reply clears the comment, and
        ' only a "False" reply is replaced by taal(164). Any other text stays in the title without
        ' a status bar update.
        Lbl_titel_feedback.Text = antwoord_bgw_feedback
        If Lbl_titel_feedback.Text = taal(163) Then
            txt_Opmerking_feedback.Text = ""
            lbl_status.Content = Lbl_titel_feedback.Text
            status_recetten(5000)
        ElseIf Lbl_titel_feedback.Text = "False" Then
            Lbl_titel_feedback.Text = taal(164)
            lbl_status.Content = Lbl_titel_feedback.Text
            status_recetten(5000)
        End If
    End Sub
    Public Sub bgw_verzenden_feedback_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgw_feedback_verzenden.DoWork
        ' This runs on the worker thread with the values snapshotted by the click handler. The
        ' result is left in antwoord_bgw_feedback for RunWorkerCompleted to read.
        antwoord_bgw_feedback = Feedback(naam, email, opmerking, tijd)
    End Sub

End Class
