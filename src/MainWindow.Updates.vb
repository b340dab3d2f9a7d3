Imports Microsoft.Windows.Themes
Imports System.Windows.Threading
Imports System.Windows.Controls.DataVisualization
Imports System.ComponentModel
Imports Microsoft.Windows.Controls
Imports Microsoft.Win32
Imports System.Resources
Imports System.Windows
Imports Scripting
Imports System.Text
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Printing
Imports System.Drawing.Printing
Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

    ''' <summary>
    ''' Starts a check for a newer program version and, in the same call, a check for the
    ''' extensions. Resetting gedownload(0) here means the download button starts a new download
    ''' instead of running an installer from an earlier run.
    ''' </summary>
    Public Sub controleren_updates()
        prgbar_installeren_examorgana.Foreground = Brushes.Yellow
        gegevens_laden_examorgana(taal(114, -1), False)
        gedownload(0) = False
        prgbar_installeren_examorgana.IsIndeterminate = True
        Try
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Indeterminate, Me)
        Catch ex As Exception
        End Try
        ' A check that is still running is not restarted; only the status text changes. The
        ' extension check below still runs either way.
        If bgw_controleren_updates.IsBusy = True Then
            lbl_status_download_examorgana.Content = taal(115, -1)
        Else
            bgw_controleren_updates.RunWorkerAsync()
        End If
        controleren_updates_uitbreidingen()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread and reports only through controleren_op_updates_nummer, which
    ''' RunWorkerCompleted reads on the UI thread. "1" means up to date, "2" means the check failed,
    ''' and any other value is the remote version text.
    ''' </summary>
    Private Sub bgw_controleren_updates_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_controleren_updates.DoWork
        ' Any failure before the version comparison, such as no network or a missing file, jumps
        ' to the outer Catch and ends as "2".
        Try
            ' The three temporary files are deleted first, so a failed download cannot leave an
            ' older copy to be read below.
            If My.Computer.FileSystem.FileExists(plaats_opslaan_info_examorgana) = True Then
                My.Computer.FileSystem.DeleteFile(plaats_opslaan_info_examorgana)
            End If
            If My.Computer.FileSystem.FileExists(plaats_opslaan_current_version_examorgana) = True Then
                My.Computer.FileSystem.DeleteFile(plaats_opslaan_current_version_examorgana)
            End If
            If My.Computer.FileSystem.FileExists(plaats_opslaan_extra_info_examorgana) = True Then
                My.Computer.FileSystem.DeleteFile(plaats_opslaan_extra_info_examorgana)
            End If
            My.Computer.Network.DownloadFile(plaats_downloaden_current_version_examorgana, plaats_opslaan_current_version_examorgana)
            Dim huidige_versie_examorgana() = Split(My.Computer.FileSystem.ReadAllText(plaats_opslaan_current_version_examorgana, System.Text.Encoding.Default), Chr(10))
            Dim hetnummer As String = huidige_versie_examorgana(0)
            ' The extra info is optional. If it fails, the fixed text replaces it and the check
            ' still succeeds.
            Try
                My.Computer.Network.DownloadFile(plaats_downloaden_extra_info_examorgana, plaats_opslaan_extra_info_examorgana)
                extra_info = My.Computer.FileSystem.ReadAllText(plaats_opslaan_extra_info_examorgana, System.Text.Encoding.Default)
            Catch
                extra_info = "Geen info."
            End Try

            ' The result is saved even when nothing changed. When a later check fails with "2",
            ' weergeven_controle_op_updates shows this saved text from the last successful check.
            My.Settings.nieuwste_versie = hetnummer & taal(142, -1) & DateString & taal(143, -1) & TimeOfDay & ")"
            My.Settings.Save()
            ' Plain string equality, so any difference in the text counts as a new version,
            ' including older ones.
            If hetnummer = My.Settings.huidige_versie Then
                controleren_op_updates_nummer = "1"
            Else
                controleren_op_updates_nummer = hetnummer.ToString
            End If
        Catch
            controleren_op_updates_nummer = "2"
        End Try
    End Sub
    ''' <summary>
    ''' Turns the code left by the worker into labels, colours and taskbar state. Any value other
    ''' than "1" or "2" is treated as an available update and passed on as the version text.
    ''' </summary>
    Sub weergeven_controle_op_updates()
        If controleren_op_updates_nummer = "1" Then
            lbl_bondig_Update_examorgana.Content = taal(116, -1)
            lbl_bondig_Update_examorgana.Foreground = Brushes.Green
            prgbar_installeren_examorgana.Foreground = Brushes.Lime
            lbl_status_download_examorgana.Content = ""
            btn_download_examorgana.Visibility = Visibility.Hidden
            gegevens_laden_examorgana(My.Application.huidige_versie, True)
            lbl_status.Content = taal(116, -1)
            ' Resets the status bar after 2000, through status_recetten.
            status_recetten(2000)
            Try
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me)
            Catch ex As Exception
            End Try
        ElseIf controleren_op_updates_nummer = "2" Then
            lbl_bondig_Update_examorgana.Content = taal(117, -1)
            lbl_bondig_Update_examorgana.Foreground = Brushes.Red
            prgbar_installeren_examorgana.Foreground = Brushes.Red
            lbl_status_download_examorgana.Content = taal(118, -1)
            ' Tells apart a missing network connection from another failure, using two different
            ' texts.
            If My.Computer.Network.IsAvailable = False Then
                lbl_status_download_examorgana.Content = taal(119, -1)
            Else
                lbl_status_download_examorgana.Content = taal(120, -1)
            End If
            btn_download_examorgana.Visibility = Visibility.Hidden
            gegevens_laden_examorgana(My.Settings.nieuwste_versie, False)
            lbl_status.Content = taal(118, -1)
            status_recetten(2000)
            ' The taskbar calls are wrapped so that a failure there, for example on systems
            ' without taskbar progress support, cannot stop the rest of the display.
            Try
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Error, Me)
                TaskbarManager.Instance.SetProgressValue(100, 100, Me)
            Catch ex As Exception
            End Try
        Else
            lbl_bondig_Update_examorgana.Content = taal(121, -1)
            lbl_bondig_Update_examorgana.Foreground = Brushes.Gold
            prgbar_installeren_examorgana.Foreground = Brushes.Gold
            lbl_status_download_examorgana.Content = taal(122, -1)
            btn_download_examorgana.Visibility = Visibility.Visible
            btn_download_examorgana.Content = taal(123, -1)
            gegevens_laden_examorgana(controleren_op_updates_nummer, False)
            ' Switches to the updates page when it is Hidden, or when it is Collapsed and no
            ' feedback answer is waiting. When it is already Visible, nothing changes.
            If Pagina_updates.Visibility = Visibility.Hidden Or (Pagina_updates.Visibility = Visibility.Collapsed And Antwoord_feedback_aanwezig = False) Then
                update_zichtbaar_maken_()
            End If
            lbl_status.Content = taal(124, -1)
            status_recetten(2000)
            Try
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, Me)
                TaskbarManager.Instance.SetProgressValue(100, 100, Me)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Public Sub update_zichtbaar_maken_()
        ' Picks the ribbon tab by position, so the eighth tab (index 7) must stay the updates tab.
        Ribbon.SelectedItem = Ribbon.Items(7)
        weergeven_pagina(True, 4)
    End Sub
    ''' <summary>
    ''' Runs on the UI thread once the check worker ends, so the code it reads is final by now.
    ''' </summary>
    Private Sub bgw_updates_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_controleren_updates.RunWorkerCompleted
        weergeven_controle_op_updates()
        prgbar_installeren_examorgana.IsIndeterminate = False
        prgbar_installeren_examorgana.Value = 100
        ' An automatic download starts only when a real version text came back, not for "1" or
        ' "2".
        If automatisch_downloaden = True And controleren_op_updates_nummer <> "1" And controleren_op_updates_nummer <> "2" Then downloaden(False)
    End Sub
    ''' <summary>
    ''' Sets downloaden_nummer to "1" on success or "0" on any failure, for weergeven_downloaden.
    ''' </summary>
    Sub bgw_downloaden_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_downloaden.DoWork

        Try
            If My.Computer.FileSystem.FileExists(plaats_opgeslagen_download_installer) = True Then
                My.Computer.FileSystem.DeleteFile(plaats_opgeslagen_download_installer)
            End If
            ' Reuses the version file from the last check when it exists, and downloads it again
            ' only when it is gone.
            If My.Computer.FileSystem.FileExists(plaats_opslaan_current_version_examorgana) = True Then
            Else
                My.Computer.Network.DownloadFile(plaats_downloaden_current_version_examorgana, plaats_opslaan_current_version_examorgana)
            End If
            Dim huidige_versie_examorgana() = Split(My.Computer.FileSystem.ReadAllText(plaats_opslaan_current_version_examorgana, System.Text.Encoding.Default), Chr(10))
            ' A version file with just one line makes this index throw, which leads to "0".
            Dim plaats_downloaden_installer = huidige_versie_examorgana(1)
            My.Computer.Network.DownloadFile(plaats_downloaden_installer, plaats_opgeslagen_download_installer)
            downloaden_nummer = "1"
        Catch ex As Exception
            downloaden_nummer = "0"
        End Try
    End Sub
    ''' <summary>
    ''' The installer path has to be set here, on the UI thread, before RunWorkerAsync, because
    ''' DoWork reads it.
    ''' </summary>
    Sub downloaden(Optional gebruik As Boolean = False)
        gedownload(0) = False
        If bgw_downloaden.IsBusy = True Then
            lbl_status_download_examorgana.Content = taal(125, -1)
        Else
            plaats_opgeslagen_download_installer = plaats_opslaan_tijdelijke_bestanden & "/Examorgana Setup.msi"
            lbl_status_download_examorgana.Content = taal(126, -1)
            prgbar_installeren_examorgana.IsIndeterminate = True
            prgbar_installeren_examorgana.Foreground = Brushes.Lime
            bgw_downloaden.RunWorkerAsync()
        End If
    End Sub
    Private Sub btn_controleren_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btn_controleren.Click
        controleren_updates()
    End Sub
    Private Sub btn_actie_update_Click(sender As Object, e As RoutedEventArgs) Handles btn_download_examorgana.Click
        ' gedownload(0) is True only after weergeven_downloaden saw a successful download.
        ' Otherwise the same button starts the download.
        If gedownload(0) = True Then
            If MessageBox.Show(taal(127, -1), taal(128, -1), MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
                ' Starts the installer, deletes the temporary files and shuts down. The installer
                ' itself is not among the deleted files.
                Process.Start(plaats_opgeslagen_download_installer)
                alle_opgeslagen_besetanden_verwijderen()
                My.Application.Shutdown()
            Else
            End If
        Else
            downloaden(True)
        End If
    End Sub
    Private Sub bgw_downloaden_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_downloaden.RunWorkerCompleted
        weergeven_downloaden(downloaden_nummer)
    End Sub
    ''' <summary>
    ''' "1" marks the installer ready, "0" shows an error. For any other value only the label and
    ''' button are made visible.
    ''' </summary>
    Sub weergeven_downloaden(nummer_download)
        If nummer_download = "1" Then
            lbl_status_download_examorgana.Content = taal(129, -1)
            btn_download_examorgana.Content = taal(128, -1)
            prgbar_installeren_examorgana.Value = 100
            prgbar_installeren_examorgana.IsIndeterminate = False
            prgbar_installeren_examorgana.Foreground = Brushes.Gold
            gedownload(0) = True
        ElseIf nummer_download = "0" Then
            If My.Computer.Network.IsAvailable = False Then
                lbl_status_download_examorgana.Content = taal(130, -1) & vbNewLine & taal(131, -1)
            Else
                lbl_status_download_examorgana.Content = taal(130, -1)
            End If
            btn_download_examorgana.Content = taal(132, -1)
            prgbar_installeren_examorgana.IsIndeterminate = True
            prgbar_installeren_examorgana.Foreground = Brushes.Red
        End If
        lbl_status_download_examorgana.Visibility = Visibility.Visible
        btn_download_examorgana.Visibility = Visibility.Visible
    End Sub
    ''' <summary>
    ''' Deletes each of the four temporary update files that exists. Missing files are skipped.
    ''' </summary>
    Sub alle_opgeslagen_besetanden_verwijderen()
        If My.Computer.FileSystem.FileExists(plaats_opslaan_locatie) Then
            My.Computer.FileSystem.DeleteFile(plaats_opslaan_locatie)
        End If
        If My.Computer.FileSystem.FileExists(plaats_opslaan_current_version_examorgana) Then
            My.Computer.FileSystem.DeleteFile(plaats_opslaan_current_version_examorgana)
        End If
        If My.Computer.FileSystem.FileExists(plaats_opslaan_extra_info_examorgana) Then
            My.Computer.FileSystem.DeleteFile(plaats_opslaan_extra_info_examorgana)
        End If
        If My.Computer.FileSystem.FileExists(plaats_opslaan_info_examorgana) Then
            My.Computer.FileSystem.DeleteFile(plaats_opslaan_info_examorgana)
        End If
    End Sub
    ''' <summary>
    ''' Index i covers extension i + 1 for ten extensions, and gedownload(1) to gedownload(10)
    ''' belong to them, while gedownload(0) stays with the program itself.
    ''' </summary>
    Sub controleren_updates_uitbreidingen()
        prgbar_installeren_uitbreidingen.Foreground = Brushes.Gold
        prgbar_installeren_uitbreidingen.IsIndeterminate = True
        For i = 0 To 9
            lbl_nieuwste_versie_stem_i(i).Content = taal(114, -1)
            lbl_huidige_versie_stem_i(i).Content = taal(114, -1)
            gedownload(i + 1) = False
        Next
        If bgw_controleren_op_updates_uitbreidingen.IsBusy = True Then
            For i = 0 To 9
                lbl_nieuwste_versie_stem_i(i).Content = taal(115, -1)
                lbl_huidige_versie_stem_i(i).Content = taal(115, -1)
            Next
        Else
            bgw_controleren_op_updates_uitbreidingen.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Fills info_uitbreidingen_updates for each enabled extension: column 0 the newest version,
    ''' column 1 the second remote line, column 2 the installed version. On failure a language text
    ''' goes in its place, and RunWorkerCompleted looks for that text.
    ''' </summary>
    Sub bgw_controleren_op_updates_uitbreidingen_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_controleren_op_updates_uitbreidingen.DoWork
        For i = 0 To 9
            If gegevens_kindvriendelijke_versies(i, 0) = True Then
                Try
                    ' Arguments after the target are user name, password, no progress dialog, a
                    ' timeout in milliseconds and overwrite. Every extension uses the same target
                    ' file, which is read right away before the next pass replaces it. For i = 0
                    ' the remote name ends in "Stem 1.txt".
                    My.Computer.Network.DownloadFile(locatie_downloaden_nieuwste_versie_uitbreiding_info & CStr(i + 1) & ".txt", plaats_opslaan_nieuwste_versie_uitbreidingen_info, "", "", False, 1000000000, True)
                    Dim info_uitbreiding = Split(My.Computer.FileSystem.ReadAllText(plaats_opslaan_nieuwste_versie_uitbreidingen_info, System.Text.Encoding.Default), Chr(10))
                    info_uitbreidingen_updates(i, 0) = info_uitbreiding(0)
                    info_uitbreidingen_updates(i, 1) = info_uitbreiding(1)
                Catch ex As Exception
                    ' Both columns get the same error text, either for no network (133) or for
                    ' another failure (134).
                    If My.Computer.Network.IsAvailable = False Then
                        info_uitbreidingen_updates(i, 0) = taal(133, -1)
                        info_uitbreidingen_updates(i, 1) = taal(133, -1)
                    Else
                        info_uitbreidingen_updates(i, 0) = taal(134, -1)
                        info_uitbreidingen_updates(i, 1) = taal(134, -1)
                    End If
                End Try
            End If
        Next
        For i = 0 To 9
            If gegevens_kindvriendelijke_versies(i, 0) = True Then
                Try
                    ' Rebuilds the shared field for each extension, so after the loop it holds the
                    ' folder base of the last match.
                    locatie_huidige_versie_uitbreidingen = ""
                    Dim locatie_hulpbestand_uitbreiding As String
                    ' Searches every subfolder of the program's Examorgana folder. If that folder
                    ' is missing, GetFiles throws and column 2 gets text 135.
                    Dim alle_paden() As String = System.IO.Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "\Examorgana\", "Hulpbestand.exauitbreiding", System.IO.SearchOption.AllDirectories)

                    For Each locatie_hulpbestand_uitbreiding In alle_paden
                        If My.Computer.FileSystem.FileExists(locatie_hulpbestand_uitbreiding) Then
                            Dim locatie_gesplitst() As String = Split(locatie_hulpbestand_uitbreiding, "\")
                            ' The folder that holds the marker file is the second-to-last part of
                            ' the path. Its trailing digits must equal i + 1; for example,
                            ' "...\Uitbreidingen\Stem 3\Hulpbestand.exauitbreiding" gives "Stem
                            ' 3", the regex gives "3", and that matches i = 2. "Stem 13" gives
                            ' "13", so it does not match i = 2.
                            Dim locatie_zonder_naam As String = locatie_gesplitst(locatie_gesplitst.Length - 2)
                            If System.Text.RegularExpressions.Regex.Match(locatie_zonder_naam, "\d+$").Value = CStr(i + 1) Then
                                ' Joins every part except the last two, each with a backslash,
                                ' giving "...\Uitbreidingen\", and then "Stem " is added. The
                                ' version file is read from "Stem " plus i + 1, so the folder has
                                ' to be named exactly that way.
                                For j = 0 To locatie_gesplitst.Length - 3
                                    locatie_huidige_versie_uitbreidingen = locatie_huidige_versie_uitbreidingen & locatie_gesplitst(j) & "\"
                                Next
                                locatie_huidige_versie_uitbreidingen = locatie_huidige_versie_uitbreidingen & "Stem "
                                info_uitbreidingen_updates(i, 2) = My.Computer.FileSystem.ReadAllText(locatie_huidige_versie_uitbreidingen & CStr(i + 1) & "\Versie.txt", System.Text.Encoding.Default)
                                ' Stops at the first match. If nothing matches, column 2 keeps its
                                ' earlier value.
                                Exit For
                            End If
                        Else
                        End If
                    Next

                Catch ex As Exception
                    info_uitbreidingen_updates(i, 2) = taal(135, -1)
                End Try
            End If
        Next


    End Sub
    ''' <summary>
    ''' Each enabled extension is judged as up to date, failed or update available. The bar colour
    ''' is set on every pass, so the last enabled extension decides it; for example, an up-to-date
    ''' first one (Lime) and a failed second one end Red.
    ''' </summary>
    Private Sub bgw_controleren_op_updates_uitbreidingen_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_controleren_op_updates_uitbreidingen.RunWorkerCompleted
        Dim kindvriendelijke_versies_bestaan As Boolean = False
        Dim er_is_een_update As Boolean = False

        For i = 0 To 9
            If gegevens_kindvriendelijke_versies(i, 0) = True Then
                kindvriendelijke_versies_bestaan = True
                lbl_huidige_versie_stem_i(i).Content = info_uitbreidingen_updates(i, 2)
                lbl_nieuwste_versie_stem_i(i).Content = info_uitbreidingen_updates(i, 0)
                ' Compares the label contents, which are both set just above from columns 2 and 0.
                If lbl_huidige_versie_stem_i(i).Content = lbl_nieuwste_versie_stem_i(i).Content Then
                    lbl_status_download_stem_i(i).Content = taal(34, -1) & " " & (i + 1) & taal(136, -1)
                    btn_download_stem_i(i).Visibility = Visibility.Collapsed
                    prgbar_installeren_uitbreidingen.Foreground = Brushes.Lime
                ElseIf info_uitbreidingen_updates(i, 2) = taal(135, -1) Or info_uitbreidingen_updates(i, 0) = taal(134, -1) Or info_uitbreidingen_updates(i, 0) = taal(133, -1) Then
                    lbl_status_download_stem_i(i).Visibility = Visibility.Collapsed
                    btn_download_stem_i(i).Visibility = Visibility.Collapsed
                    prgbar_installeren_uitbreidingen.Foreground = Brushes.Red
                Else
                    lbl_status_download_stem_i(i).Content = taal(137, -1) & (i + 1) & "!"
                    btn_download_stem_i(i).Visibility = Visibility.Visible
                    btn_download_stem_i(i).Content = taal(123, -1)
                    er_is_een_update = True
                    prgbar_installeren_uitbreidingen.Foreground = Brushes.Gold
                    If Antwoord_feedback_aanwezig = False Then update_zichtbaar_maken_()
                    ' The number passed is one-based, like the one the buttons below pass.
                    If automatisch_downloaden Then downloaden_update_stem(i + 1)
                End If
                grid_updates_stem_i(i).Visibility = Visibility.Visible
                prgbar_installeren_uitbreidingen.IsIndeterminate = False
            Else
                grid_updates_stem_i(i).Visibility = Visibility.Collapsed
            End If
        Next
        If er_is_een_update = True Then
            lbl_bondig_update_uitbreidingen.Content = taal(138, -1)
            lbl_bondig_update_uitbreidingen.Foreground = Brushes.Gold
            If Antwoord_feedback_aanwezig = False Then update_zichtbaar_maken_()

        Else
            lbl_bondig_update_uitbreidingen.Content = taal(139, -1)
            lbl_bondig_update_uitbreidingen.Foreground = Brushes.Green
        End If
        ' When no extension is enabled, this replaces whatever text was set above.
        If kindvriendelijke_versies_bestaan = False Then
            lbl_bondig_update_uitbreidingen.Content = taal(140, -1)
            prgbar_installeren_uitbreidingen.Foreground = Brushes.Lime
            prgbar_installeren_uitbreidingen.IsIndeterminate = False
        End If
    End Sub
    ''' <summary>
    ''' Each button passes its own one-based extension number.
    ''' </summary>
    Private Sub btn_download_stem_1_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btn_download_stem_1.Click
        downloaden_update_stem(1)
    End Sub
    Private Sub btn_download_stem_2_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btn_download_stem_2.Click
        downloaden_update_stem(2)
    End Sub
    Private Sub btn_download_stem_3_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btn_download_stem_3.Click
        downloaden_update_stem(3)
    End Sub
    Private Sub btn_download_stem_4_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btn_download_stem_4.Click
        downloaden_update_stem(4)
    End Sub
End Class
