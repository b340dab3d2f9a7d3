' Drives the main window's ribbon buttons, its child-friendly mode with up to ten installed voice
' packs, and the automatic-download setting. A background worker fetches a feedback answer off the
' UI thread; its completion handler either shows a "no answer" status or loads the returned
' address into a browser pane. Voice packs are folders under Program Files (x86)\Examorgana, each
' holding a Hulpbestand.exauitbreiding file. controleren_op_uitbreidingen marks which packs exist
' and shows their radio buttons; a radio change makes controleren_stem_actief record the choice;
' and inlezen_kindvriendelijke_modus parses the chosen pack into actieve_kindvriendelijke_versie.
' The two playback methods only read that array, so a pack must be loaded before they can play
' anything, and their errors are swallowed.
Imports System.Windows.Controls
Imports System.Windows
Imports System.ComponentModel
Imports Microsoft.Windows.Controls.Ribbon
Imports System.Media

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

#Region "Ribbon buttons"
    ''' <summary>
    ''' Because the worker is started from the UI thread, this runs back on that thread, so it can
    ''' touch the controls that DoWork must not. It reads the string DoWork left in
    ''' antwoord_bgw_feedback.
    ''' </summary>
    Private Sub bgw_antwoord_feedback_RunWorkerCompleted(ByVal sender As Object, ByVal e As _
            System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_feedback_antwoord.RunWorkerCompleted
        ' The literal string "False" means no answer is waiting. Any other value is treated as an
        ' address and must parse as a Uri, or the constructor below throws.
        If antwoord_bgw_feedback = "False" Then
            Lbl_titel_feedback.Text = taal(150)
            lbl_status.Content = taal(165)
            Grid_feedback_antwoord.Visibility = Windows.Visibility.Hidden
        Else
            lbl_status.Content = taal(156)
            Lbl_titel_feedback.Text = taal(156)
            Grid_feedback_antwoord.Visibility = Windows.Visibility.Visible
            Webbrowser_feedback_antwoord.Source = New Uri(antwoord_bgw_feedback)
            ' Shows the answer: the page is switched, the ribbon moves to its eighth tab (index
            ' 7), and Antwoord_feedback_aanwezig records that an answer was found.
            weergeven_pagina(True, "5")
            Ribbon.SelectedItem = Ribbon.Items(7)
            Antwoord_feedback_aanwezig = True
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread, so it only stores the result in a field for RunWorkerCompleted to
    ''' use and touches no controls.
    ''' </summary>
    Public Sub bgw_antwoord_feedback_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bgw_feedback_antwoord.DoWork
        antwoord_bgw_feedback = Controleren_antwoord_feedback()
    End Sub
    ''' <summary>
    ''' Each of these three ribbon menu items reuses the matching quick-access button handler,
    ''' passing the same sender and arguments, so both entry points behave identically.
    ''' </summary>
    Private Sub RAMBtn_openen_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RAMBtn_openen.Click
        Btn_QACT_openen_Click(sender, e)
    End Sub
    Private Sub RAMBtn_opslaan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RAMBtn_opslaan.Click
        Btn_QACT_opslaan_Click(sender, e)
    End Sub
    Private Sub RAMBtn_opslaan_als_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RAMBtn_opslaan_als.Click
        Btn_QACT_opslaan_als_Click(sender, e)
    End Sub
    ''' <summary>
    ''' extras_oefeningen(0) is the on/off flag that kindvriendelijke_modus_huidige_toestand_zeggen
    ''' reads. It must be set before that call, so the sound that plays matches the new state. The
    ''' status message stays 5000 ms when switching on and 3000 ms when switching off.
    ''' </summary>
    Private Sub RBNCheckbox_kindermodus_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RBNCheckbox_kindermodus.Click
        If RBNCheckbox_kindermodus.IsChecked = True Then
            lbl_status.Content = "Kindvriendelijke modus ingeschakeld. Opgelet: Zet uw geluid aan!"
            status_recetten(5000)
            extras_oefeningen(0) = True
            kindvriendelijke_modus_huidige_toestand_zeggen()
        Else
            lbl_status.Content = "Kindvriendelijke modus uitgeschakeld."
            status_recetten(3000)
            extras_oefeningen(0) = False
            kindvriendelijke_modus_huidige_toestand_zeggen()
        End If
    End Sub
    ''' <summary>
    ''' WScript.Shell is created late-bound through COM, and Run hands the address to the system's
    ''' default handler. Any failure, such as COM being unavailable, ends in the error box.
    ''' </summary>
    Private Sub Btn_nieuws_weergeven_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_nieuws_weergeven.Click
        Try
            Dim winscrept = CreateObject("WScript.Shell")     'Openen in browser
            winscrept.Run("http://home.example/Website/Examorgana/pagina's/futures.html")
            winscrept = Nothing
        Catch ex As Exception
            MessageBox.Show("Het lukt examorgana 13 niet om nieuws/futures weer te geven.", "Fout", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The title is set to taal(148) first and replaced with taal(149) when a check is already
    ''' running. The IsBusy test is needed because calling RunWorkerAsync on a busy BackgroundWorker
    ''' throws InvalidOperationException.
    ''' </summary>
    Private Sub Btn_antwoord_feedback_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_antwoord_feedback.Click
        Lbl_titel_feedback.Text = taal(148)
        If bgw_feedback_antwoord.IsBusy Then
            Lbl_titel_feedback.Text = taal(149)
        Else
            bgw_feedback_antwoord.RunWorkerAsync()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Each of the twenty Checked and Unchecked handlers below only calls controleren_stem_actief,
    ''' which re-reads all ten buttons. Which button fired therefore does not matter.
    ''' </summary>
    Private Sub RB_stem_1_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_1.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_1_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_1.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_2_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_2.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_2_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_2.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_3_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_3.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_3_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_3.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_4_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_4.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_4_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_4.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_5_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_5.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_5_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_5.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_6_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_6.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_6_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_6.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_7_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_7.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_7_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_7.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_8_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_8.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_8_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_8.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_9_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_9.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_9_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_9.Unchecked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_10_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_10.Checked
        controleren_stem_actief()
    End Sub
    Private Sub RB_stem_10_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RB_stem_10.Unchecked
        controleren_stem_actief()
    End Sub
    ''' <summary>
    ''' Copies the checked state of the ten voice radio buttons into column 1 of
    ''' gegevens_kindvriendelijke_versies as "True"/"False", then reloads the pack. Example: if
    ''' button 3 (index 2) is checked, row 2 gets "True" and inlezen_kindvriendelijke_modus loads
    ''' pack 3.
    ''' </summary>
    Sub controleren_stem_actief()
        For i = 0 To 9
            If RBtn_keuze_stem_kindversie(i).IsChecked = True Then
                gegevens_kindvriendelijke_versies(i, 1) = "True"
            Else
                gegevens_kindvriendelijke_versies(i, 1) = "False"
            End If
        Next
        inlezen_kindvriendelijke_modus()
    End Sub
    ''' <summary>
    ''' Column 0 of gegevens_kindvriendelijke_versies records which packs are installed. Argument 0
    ''' rebuilds that column from disk. Argument 1 skips the scan and only re-selects a pack from
    ''' the existing column.
    ''' </summary>
    Sub controleren_op_uitbreidingen(ByVal welke_uitbreiding As Integer)
        Dim uitbreiding As String
        Try
            Select Case welke_uitbreiding
                Case 0
                    ' Resets every installed flag and hides every radio button first, so packs
                    ' removed from disk since the last scan disappear from the choice.
                    For i = 0 To 9
                        gegevens_kindvriendelijke_versies(i, 0) = False
                        RBtn_keuze_stem_kindversie(i).Visibility = Windows.Visibility.Collapsed
                    Next

                    'Controle op afbeeldingenbatterijen
                    Try
                        ' Searches the whole Examorgana tree, so a help file at any depth counts.
                        ' A missing folder or an unreadable directory throws, and the empty Catch
                        ' then leaves every pack hidden.
                        Dim Directory_1 As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) + "\Examorgana\"
                        Dim Files_1() As String = IO.Directory.GetFiles(Directory_1, "Hulpbestand.exauitbreiding", IO.SearchOption.AllDirectories)

                        For Each stukje As String In Files_1
                            uitbreiding = stukje
                            If My.Computer.FileSystem.FileExists(uitbreiding) Then
                                Dim locatie_gesplitst() As String = Split(uitbreiding, "\")
                                ' The second-to-last path segment is the folder that holds the
                                ' help file. A folder number above 10, or a name that does not end
                                ' in digits, gives an invalid index; that throws, and the inner
                                ' Catch ends the scan for the remaining files.
                                Dim locatie_zonder_naam As String = locatie_gesplitst(locatie_gesplitst.Length - 2)
                                ' The pack number is the number that ends the parent folder's
                                ' name. For ...\Examorgana\X4\Hulpbestand.exauitbreiding,
                                ' locatie_gesplitst(Length - 2) is "X4", so "4" - 1 gives index 3, and
                                ' "Stem 10" gives index 9. VB converts the digits to a number
                                ' implicitly.
                                gegevens_kindvriendelijke_versies(System.Text.RegularExpressions.Regex.Match(locatie_zonder_naam, "\d+$").Value - 1, 0) = "True"
                                RBtn_keuze_stem_kindversie(System.Text.RegularExpressions.Regex.Match(locatie_zonder_naam, "\d+$").Value - 1).Visibility = Windows.Visibility.Visible
                            Else

                            End If
                        Next
                    Catch ex As Exception

                    End Try

                Case 1

            End Select

            ' Hides the "not installed" label and checks the first installed pack, by lowest
            ' index. Checking a radio button raises its Checked handler, which records the choice
            ' and loads that pack. The label is shown again only if the loop reaches index 9
            ' without finding one.
            For i = 0 To 9 'Controleren op kindvriendelijke versies aanwezig. Als 1 aanwezig is: lbl weghalen

                lbl_kindvriendelijke_modus_nog_niet_geinstalleerd.Visibility = Windows.Visibility.Collapsed
                If gegevens_kindvriendelijke_versies(i, 0) = "True" Then
                    RBtn_keuze_stem_kindversie(i).IsChecked = True
                    Exit For

                ElseIf i = 9 Then
                    lbl_kindvriendelijke_modus_nog_niet_geinstalleerd.Visibility = Windows.Visibility.Visible
                End If
            Next

        Catch ex As Exception
            ' Covers failures in the selection loop and in the pack loading that checking a button
            ' triggers. Scan errors are already absorbed by the inner Catch.
            MessageBox.Show(taal(225), taal(226), MessageBoxButton.OK, MessageBoxImage.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' IsAvailable only reports that some network connection exists, not that the site can be
    ''' reached. A reachable network with an unreachable site still opens the browser.
    ''' </summary>
    Private Sub Btn_downloaden_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_downloaden_kindvriendelijke_modus.Click
        If My.Computer.Network.IsAvailable = False Then
            MessageBox.Show("Op dit moment hebt u geen internetverbinding! Gelieve het later nog eens te proberen!", "Geen internetverbinding", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            Try
                Dim winscrept = CreateObject("WScript.Shell")     'Openen in browser
                winscrept.Run("http://home.example/Website/Examorgana/pagina's/downloadcentrum.html")
                winscrept = Nothing
            Catch ex As Exception
                MessageBox.Show("Het lukt examorgana 13 niet om het Examorgana Downloacentrum weer te geven. U kunt deze zelf openen door te surfen naar 'http://home.example/Examorgana/Downloadcentrum/index.html'", "Fout", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Parses the chosen pack's help file into actieve_kindvriendelijke_versie. Plane 0 gets the
    ''' second block and plane 1 the third; the playback method uses these for right and wrong
    ''' answers. Plane 2 gets the fourth block and holds the five score reactions. Plane 3 holds the
    ''' header file paths, plus the pack number in (3,1,0).
    ''' </summary>
    Public Sub inlezen_kindvriendelijke_modus()
        ' Takes the first selected pack by lowest index. If no button is selected, (3,1,0) keeps
        ' its previous value and that pack is loaded again.
        For q = 0 To 9
            If gegevens_kindvriendelijke_versies(q, 1) = True Then
                ' Stores the 1-based pack number as a string, so it can be compared with the number
                ' that ends a folder name.
                actieve_kindvriendelijke_versie(3, 1, 0) = q + 1
                Exit For
            End If
        Next
        Dim bestands_locatie As String
        Dim bestands_locatie_toegankelijk As String
        Try
            Dim Directory_1 As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) + "\Examorgana\"
            Dim Files_1() As String = IO.Directory.GetFiles(Directory_1, "Hulpbestand.exauitbreiding", IO.SearchOption.AllDirectories)

            For Each stukje As String In Files_1
                bestands_locatie = stukje
                If My.Computer.FileSystem.FileExists(bestands_locatie) Then
                    Dim locatie_gesplitst() As String = Split(bestands_locatie, "\")
                    Dim locatie_zonder_naam As String = locatie_gesplitst(locatie_gesplitst.Length - 2)
                    ' Matches a pack folder by the number that ends its name against the number
                    ' stored in (3,1,0). The first folder that matches is the one loaded.
                    If System.Text.RegularExpressions.Regex.Match(locatie_zonder_naam, "\d+$").Value = actieve_kindvriendelijke_versie(3, 1, 0) Then
                        bestands_locatie_toegankelijk = bestands_locatie
                        Exit For
                    End If
                Else

                End If
            Next
        Catch ex As Exception
            ' Only the folder search is guarded. A failure here shows taal(145) and returns before
            ' any array entry is overwritten, so the previously loaded pack stays in use.
            MessageBox.Show(taal(145), "", MessageBoxButton.OK, MessageBoxImage.Warning)
            Exit Sub
        End Try
        'Controleer de directory van het uitbreidingspakket
        Dim inhoud() As String              'Het inlezen van het bestand
        Dim map_pad As String

        ' The file is read with the system's default ANSI encoding. Blocks are separated by a line
        ' holding only "$$$", so block 0 is the header and blocks 1 to 3 are the lists.
        inhoud = Split(My.Computer.FileSystem.ReadAllText(bestands_locatie_toegankelijk, System.Text.Encoding.Default), vbCrLf + "$$$" + vbCrLf)
        Dim locatie_delen() As String
        locatie_delen = Split(bestands_locatie_toegankelijk, "\")
        ' Rebuilds the folder path with a trailing backslash, leaving out the file name. For
        ' example, C:\P\Examorgana\Stem3\Hulpbestand.exauitbreiding gives
        ' "C:\P\Examorgana\Stem3\". Every relative file name in the help file is resolved against
        ' it.
        For j = 0 To locatie_delen.Length - 2
            map_pad += locatie_delen(j) + "\"
        Next
        For i = 0 To inhoud.Length - 1
            Select Case i
                Case 0 'Voorgelezen herkenningswoorden, met naam van de uitbreiding
                    Dim huidig_blok_voorgelezen_herkenningswoorden() As String
                    huidig_blok_voorgelezen_herkenningswoorden = Split(inhoud(i), vbCrLf)
                    For j = 0 To huidig_blok_voorgelezen_herkenningswoorden.Length - 1
                        Select Case j
                            Case 0  'Omschrijving
                            Case 1  'CÅJ-bestand
                                actieve_kindvriendelijke_versie(3, 0, 0) = map_pad + huidig_blok_voorgelezen_herkenningswoorden(j)
                            Case 2  'Status van het CÅJ-bestand
                                actieve_kindvriendelijke_versie(3, 0, 1) = map_pad + huidig_blok_voorgelezen_herkenningswoorden(j)
                            Case 3  'Kindermodus van het CÅJ-bestand
                                actieve_kindvriendelijke_versie(3, 1, 1) = map_pad + huidig_blok_voorgelezen_herkenningswoorden(j)
                        End Select
                    Next
                Case 1 'Afbeeldingenbatterij
                    Dim huidig_blok_flitskaarten() As String
                    huidig_blok_flitskaarten = Split(inhoud(i), vbCrLf)
                    'Eerst uitrekenen hoeveel actieve flitskaarten er in het blok staan
                    Dim aantal_flitskaarten As Integer = huidig_blok_flitskaarten.Length - 1
                    For j = 0 To huidig_blok_flitskaarten.Length - 1
                        If j = 0 Then
                            Dim blok_omschrijvingen() As String = Split(huidig_blok_flitskaarten(j), ":")
                            ' The header line is split on ":" and its second part becomes the
                            ' block's subfolder, with all "/" removed and a backslash appended.
                            ' For example, "map:/beelden" gives "beelden\". A header without ":"
                            ' throws here.
                            actieve_kindvriendelijke_versie(0, 0, 0) = Replace(blok_omschrijvingen(1), "/", "") + "\" 'Pad van het bestand
                        Else
                            ' An entry line has the form "description-->file". Entry j fills row
                            ' j, so the first entry is row 1, and row 0 stays reserved for the
                            ' header.
                            Dim huidig_blok_omschrijvingen() As String = Split(huidig_blok_flitskaarten(j), "-->")
                            'De omschrijvingen: omschrijving, bestand
                            For k = 0 To huidig_blok_omschrijvingen.Length - 1
                                Select Case k
                                    Case 0      'Omschrijving
                                        actieve_kindvriendelijke_versie(0, j, 0) = huidig_blok_omschrijvingen(0)
                                    Case 1      'Bestand
                                        ' The full path is pack folder + block subfolder + file
                                        ' name. It reads (0,0,0) while that slot still holds the
                                        ' subfolder.
                                        actieve_kindvriendelijke_versie(0, j, 1) = map_pad + actieve_kindvriendelijke_versie(0, 0, 0) + huidig_blok_omschrijvingen(1)
                                End Select
                            Next
                        End If
                    Next
                    ' Only after all entries have used the subfolder is (0,0,0) overwritten with
                    ' the entry count. The playback method reads this slot as the upper bound of
                    ' its random pick, so the order of these two writes matters.
                    actieve_kindvriendelijke_versie(0, 0, 0) = aantal_flitskaarten.ToString
                Case 2 'Geluidsbatterij
                    Dim huidig_blok_flitskaarten() As String
                    huidig_blok_flitskaarten = Split(inhoud(i), vbCrLf)
                    'Eerst uitrekenen hoeveel actieve flitskaarten er in het blok staan
                    Dim aantal_flitskaarten As Integer = huidig_blok_flitskaarten.Length - 1
                    For j = 0 To huidig_blok_flitskaarten.Length - 1
                        If j = 0 Then
                            Dim blok_omschrijvingen() As String = Split(huidig_blok_flitskaarten(j), ":")

                            ' Same layout as the block before, stored in plane 1: the subfolder
                            ' sits in (1,0,0) until the loop ends, then gets replaced by the
                            ' count.
                            actieve_kindvriendelijke_versie(1, 0, 0) = Replace(blok_omschrijvingen(1), "/", "") + "\" 'Pad van het bestand
                        Else
                            Dim huidig_blok_omschrijvingen() As String = Split(huidig_blok_flitskaarten(j), "-->")
                            'De omschrijvingen: omschrijving, bestand
                            For k = 0 To huidig_blok_omschrijvingen.Length - 1
                                Select Case k
                                    Case 0      'Omschrijving
                                        actieve_kindvriendelijke_versie(1, j, 0) = huidig_blok_omschrijvingen(0)
                                    Case 1      'Bestand
                                        actieve_kindvriendelijke_versie(1, j, 1) = map_pad + actieve_kindvriendelijke_versie(1, 0, 0) + huidig_blok_omschrijvingen(1)
                                End Select
                            Next
                        End If
                    Next
                    ' Overwrites the subfolder with the count of plane 1 entries, which is the
                    ' range for random "wrong answer" picks.
                    actieve_kindvriendelijke_versie(1, 0, 0) = aantal_flitskaarten.ToString
                Case 3 'Gesproken stemmen
                    Dim huidig_blok_flitskaarten() As String
                    huidig_blok_flitskaarten = Split(inhoud(i), vbCrLf)
                    'Eerst uitrekenen hoeveel actieve flitskaarten er in het blok staan
                    Dim aantal_flitskaarten As Integer = huidig_blok_flitskaarten.Length - 1
                    For j = 0 To huidig_blok_flitskaarten.Length - 1
                        If j = 0 Then
                            Dim blok_omschrijvingen() As String = Split(huidig_blok_flitskaarten(j), ":")

                            ' The fourth block goes into plane 2, in the same layout.
                            ' kindvriendelijke_versie_zeggen addresses rows 1 to 5 of this plane
                            ' directly, so this block needs at least five entries.
                            actieve_kindvriendelijke_versie(2, 0, 0) = Replace(blok_omschrijvingen(1), "/", "") + "\" 'Pad van het bestand
                        Else
                            Dim huidig_blok_omschrijvingen() As String = Split(huidig_blok_flitskaarten(j), "-->")
                            'De omschrijvingen: omschrijving, bestand
                            For k = 0 To huidig_blok_omschrijvingen.Length - 1
                                Select Case k
                                    Case 0      'Omschrijving
                                        actieve_kindvriendelijke_versie(2, j, 0) = huidig_blok_omschrijvingen(0)
                                    Case 1      'Bestand
                                        actieve_kindvriendelijke_versie(2, j, 1) = map_pad + actieve_kindvriendelijke_versie(2, 0, 0) + huidig_blok_omschrijvingen(1)
                                End Select
                            Next
                        End If
                    Next
                    ' The count written to (2,0,0) is not read by the score reactions, which use
                    ' fixed rows.
                    actieve_kindvriendelijke_versie(2, 0, 0) = aantal_flitskaarten.ToString
            End Select
        Next
    End Sub
    Public Sub kindvriendelijke_modus_huidige_toestand_zeggen()

        Try
            If extras_oefeningen(0) = False Then
                ME_kindvriendelijke_versie.Source = New Uri(actieve_kindvriendelijke_versie(3, 0, 1))
            Else
                ME_kindvriendelijke_versie.Source = New Uri(actieve_kindvriendelijke_versie(3, 0, 0))
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub Btn_controleren_stemmen_kindvriendelijke_modus_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_controleren_stemmen_kindvriendelijke_modus.Click
        controleren_op_uitbreidingen(0)
    End Sub

    ''' <summary>
    ''' With procenten left at -1, the method plays a random reaction: from plane 0 when juist is
    ''' True, or from plane 1 when it is False. Any other value picks one of five fixed score
    ''' reactions from plane 2.
    ''' </summary>
    Public Sub kindvriendelijke_versie_zeggen(Optional juist As Boolean = True, Optional procenten As Integer = -1)
        ' If no pack is loaded the exception is swallowed and nothing plays.
        Try

        If procenten = -1 Then
            Dim reactie_rij As Integer
            If juist = True Then
                reactie_rij = 0
            Else
                reactie_rij = 1
            End If
            Randomize()
            Dim willekeurig = New Random()
            ' The count stored in row 0 is converted from its string form. Random.Next excludes
            ' its upper bound, so a count of 4 gives Next(1, 5), and the result is a row from 1 to
            ' 4, never the header row 0.
            Dim willekeurig_getal As Integer = willekeurig.Next(1, actieve_kindvriendelijke_versie(reactie_rij, 0, 0) + 1)

            ' Plays the chosen file and shows its description in the status label for 3000 ms.
            ME_kindvriendelijke_versie.Source = New Uri(actieve_kindvriendelijke_versie(reactie_rij, willekeurig_getal, 1))
            lbl_status.Content = actieve_kindvriendelijke_versie(reactie_rij, willekeurig_getal, 0)
            status_recetten(3000)

        Else
            'gaat af op de procenten en geeft REACTIES
            If procenten < 25 Then
                ' Score bands are below 25 → row 1, 25–49 → row 2, 50–74 → row 3, 75–99 → row 4,
                ' and exactly 100 → row 5. Negative values other than -1 fall in the first band.
                ME_kindvriendelijke_versie.Source = New Uri(actieve_kindvriendelijke_versie(2, 1, 1))
                lbl_status.Content = actieve_kindvriendelijke_versie(2, 1, 0)
                status_recetten(3000)
            ElseIf procenten < 50 Then
                ME_kindvriendelijke_versie.Source = New Uri(actieve_kindvriendelijke_versie(2, 2, 1))
                lbl_status.Content = actieve_kindvriendelijke_versie(2, 2, 0)
                status_recetten(3000)
            ElseIf procenten < 75 Then
                ME_kindvriendelijke_versie.Source = New Uri(actieve_kindvriendelijke_versie(2, 3, 1))
                lbl_status.Content = actieve_kindvriendelijke_versie(2, 3, 0)
                status_recetten(3000)
            ElseIf procenten < 100 Then
                ME_kindvriendelijke_versie.Source = New Uri(actieve_kindvriendelijke_versie(2, 4, 1))
                lbl_status.Content = actieve_kindvriendelijke_versie(2, 4, 0)
                status_recetten(3000)
            ElseIf procenten = 100 Then
                ' Exactly 100 gets row 5 with a 6000 ms status. Values above 100 match no branch,
                ' so nothing plays.
                ME_kindvriendelijke_versie.Source = New Uri(actieve_kindvriendelijke_versie(2, 5, 1))
                lbl_status.Content = actieve_kindvriendelijke_versie(2, 5, 0)
                status_recetten(6000)
            End If

        End If
        Catch ex As Exception
        End Try
    End Sub
#Region "Automatisch downloaden"
    ''' <summary>
    ''' Both checkbox handlers pass True, so the new checkbox state is saved before it is read back.
    ''' </summary>
    Private Sub CB_automatisch_downloaden_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CB_automatisch_downloaden.Unchecked
        automatisch_downloaden_update(True)
    End Sub
    Private Sub CB_automatisch_downloaden_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CB_automatisch_downloaden.Checked
        automatisch_downloaden_update(True)
    End Sub
    ''' <summary>
    ''' With controleren True, the checkbox state is first written to the user setting and saved.
    ''' With either value, the setting is then copied back into the checkbox and into the
    ''' automatisch_downloaden field.
    ''' </summary>
    Public Sub automatisch_downloaden_update(ByVal controleren As Boolean)
        If controleren = True Then
            If CB_automatisch_downloaden.IsChecked = True Then
                My.Settings.automatisch_downloaden_updates = True
            Else
                My.Settings.automatisch_downloaden_updates = False
            End If
            My.Settings.Save()
        End If

        If My.Settings.automatisch_downloaden_updates = "True" Then
            ' After a save, the setting equals the checkbox, so assigning IsChecked changes
            ' nothing and raises no event; the handlers do not re-enter. With controleren False
            ' and a differing setting, the change raises Checked or Unchecked once, which saves
            ' the same value again.
            CB_automatisch_downloaden.IsChecked = True
            automatisch_downloaden = True
        Else
            CB_automatisch_downloaden.IsChecked = False
            automatisch_downloaden = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Declared without a return type, so the function returns Object. The string "iets" is not
    ''' numeric, so CInt throws, and the result is always built in the Catch branch.
    ''' </summary>
    Public Function get_that()
        Dim i As Integer
        Try
            Dim infos As String = "iets"

            Dim info As Integer = 2

            info = CInt(infos)
            Return infos

        Catch ex As Exception

            ' Walks www two characters at a time, reads each pair as a hexadecimal byte, and adds
            ' the element of beveiligen at the same position (abc counts pairs from 0). Each sum
            ' becomes one character through Chr.
            Dim totaaltje As String = www
            Dim teller As String = ""
            Dim abc As Integer = -1
            While Len(totaaltje) > 0
                abc += 1
                Dim wachtwoord As Object = totaaltje.Substring(0, 2)
                totaaltje = totaaltje.Substring(2)
                Try
                    ' If this line throws, for example because beveiligen has fewer elements than
                    ' there are pairs, i keeps its previous value and the previous character is
                    ' appended again.
                    i = Val("&H" & wachtwoord) + beveiligen(abc)
                Catch ex7 As Exception

                End Try

                teller += Chr(i)
            End While
            Dim total As String = ""
            ' Splitting on spaces and on "exaExaexa" and then joining every piece drops all spaces
            ' and every occurrence of that marker from the decoded text. The remaining characters
            ' keep their order.
            Dim totaal() As Object = Split(teller, " ")
            Dim onderwerpen() As Object
            For r = 0 To totaal.Length - 1
                onderwerpen = Split(totaal(r), "exaExaexa")
                For s = 0 To onderwerpen.Length - 1
                    total &= onderwerpen(s)
                Next
            Next
            Return total

        End Try
    End Function
End Class
