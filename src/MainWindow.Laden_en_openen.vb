' Drives part of the main ribbon window: a one-second counter shown as a clock during exercises,
' the close handler, the setup run when the window loads, and two ways of opening list files.
' Loading fills the control arrays from single controls, copies saved settings into controls and
' the theme, attaches the exercise timer's interval and tick handler, and compares stored
' registration data with this machine. A close that did not come from outside is cancelled here,
' and after confirmation the window is hidden and My.Application.afsluiten_controleren takes over.
' Opening files either passes a "$$$"-joined path string to a new window, or adds paths to row 1
' of Gegevens_geopende_lijsten and reads them in, depending on element (0,0).
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Microsoft.Windows.Controls.Ribbon

Partial Public Class MainWindow
    Inherits RibbonWindow


#Region "oefeningen"


    ''' <summary>
    ''' Passing True only stops the timer and keeps tijd_oefeningen, so the last shown time stays on
    ''' the label; any other call starts counting again from zero.
    ''' </summary>
    Public Sub timer_oefeningen_starten(Optional stoppen As Boolean = False)
        If stoppen = True Then
            Timer_oefeningen.Stop()
        Else
            ' Reset before Start, so the first tick raises the count to 1 and shows "0:01".
            tijd_oefeningen = 0
            Timer_oefeningen.Start()
        End If
    End Sub

    ''' <summary>
    ''' Adds one second per tick and builds the display by peeling off days, hours and minutes with
    ''' Math.DivRem, which returns the quotient and writes the remainder back into modu for the next
    ''' step. Example with 90061: 1 day and 3661 left, then "1:" with 61 left, then "01:" with 1
    ''' left, then "01", giving "1" &amp; taal(215) &amp; "1:01:01". With 75 the result is "01:15",
    ''' with 45 it is "0:45", and with 3605 it is "1:00:05".
    ''' </summary>
    Public Sub timer_oefeningen_tick()
        tijd_oefeningen = tijd_oefeningen + 1
        Dim timer_uren As String
        Dim timer_minuten As String
        Dim timer_seconden_tonen As String
        Dim der_hele_timer As String = ""
        Dim modu As Integer = tijd_oefeningen
        Dim dagen_tonen As String = ""

        ' The "/" division is floating point, so this is true only once at least a full 86400
        ' seconds have passed.
        If ((modu / 86400) >= 1) Then ' geen uren, maar wel X dagen
            dagen_tonen = Math.DivRem(modu, 86400, modu) & taal(215)
        End If

        timer_uren = ""
        If modu / 3600 >= 1 Then
            timer_uren = Math.DivRem(modu, 3600, modu) & ":"
        Else
            ' With days but less than an hour left, "0:" keeps the hour slot visible after the day
            ' part.
            If dagen_tonen <> "" Then
                timer_uren = "0:"
            End If
        End If

        timer_minuten = ""
        Dim rest As Integer
        If modu / 60 >= 1 Then
            ' This DivRem goes into rest only to check the minute count without shrinking modu.
            ' The next call does the actual reduction.
            If Math.DivRem(modu, 60, rest) < 10 Then
                timer_minuten = "0" & Math.DivRem(modu, 60, modu) & ":"
            Else
                timer_minuten = Math.DivRem(modu, 60, modu) & ":"
            End If
        Else
            ' Without an hour part a single "0:" is shown; after an hour part "00:" keeps the
            ' minutes two digits wide.
            If timer_uren = "" Then
                timer_minuten = "0:"
            Else
                timer_minuten = "00:"
            End If
        End If

        timer_seconden_tonen = ""
        ' Seconds are padded to two digits, so 7 becomes "07".
        If modu < 10 Then
            timer_seconden_tonen = "0" & modu
        Else
            timer_seconden_tonen = modu
        End If

        der_hele_timer = der_hele_timer + dagen_tonen + timer_uren + timer_minuten + timer_seconden_tonen

        lbl_tijd_oefeningen.Content = der_hele_timer
    End Sub

#End Region

    ''' <summary>
    ''' When afsluiten_van_buitenaf is True nothing happens here and the window closes normally, so
    ''' a restart after a language change is not asked again. Otherwise "-1" in
    ''' Gegevens_geopende_lijsten(0, 0) makes the user confirm leaving an unsaved list first.
    ''' </summary>
    Private Sub Hoofd_Window_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If afsluiten_van_buitenaf = False Then ' om na taal vernderen, niet weer te vragen of gesloten mag worden
            Dim afsluiten As Boolean = True
            If Gegevens_geopende_lijsten(0, 0) = "-1" Then
                If MessageBox.Show("U hebt de lijst nog niet opgeslagen!" & vbCrLf & "Weet u zeker dat u wilt afsluiten?", "Afsluiten?", MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
                    afsluiten = True
                Else
                    afsluiten = False
                End If
            End If

            ' The close is cancelled on either answer: "No" leaves the window open and visible,
            ' while "Yes" hides it and leaves the actual shutdown to afsluiten_controleren.
            e.Cancel = True
            If afsluiten = True Then
                Me.Visibility = Windows.Visibility.Hidden
                My.Application.afsluiten_controleren(False)
            End If
        End If
    End Sub
    Private Sub RibbonWindow_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' If the saved language index is outside the gallery's items the exception is ignored and
        ' loading goes on with nothing selected.
        Try
            RibbonGAllery_taal.SelectedItem = Ribbon_GAllery_taal_aantal.Items(My.Settings.Taal)
        Catch ex As Exception
        End Try
        Lbl_bestanden.Content = taal(219) & taal(222)

        Me.Title = My.Application.naam_programma_titel & taal(221)

        ' Groups the separately named controls into arrays so other code can reach them by index;
        ' index 0 holds the control numbered 1, so there are nine choice buttons and ten entries
        ' in each stem array.
        Rbtn_keuze_oef_meerkeuze = New RadioButton() {Rbtn_keuze1_oef_meerkeuze, Rbtn_keuze2_oef_meerkeuze, Rbtn_keuze3_oef_meerkeuze, Rbtn_keuze4_oef_meerkeuze, _
                             Rbtn_keuze5_oef_meerkeuze, Rbtn_keuze6_oef_meerkeuze, Rbtn_keuze7_oef_meerkeuze, _
                             Rbtn_keuze8_oef_meerkeuze, Rbtn_keuze9_oef_meerkeuze}

        RBtn_keuze_stem_kindversie = New RibbonRadioButton() {RB_stem_1, RB_stem_2, RB_stem_3, _
                                                         RB_stem_4, RB_stem_5, RB_stem_6, _
                                                         RB_stem_7, RB_stem_8, RB_stem_9, RB_stem_10}

        lbl_updates_stem_i = New Label() {lbl_updates_stem_1, lbl_updates_stem_2, lbl_updates_stem_3, lbl_updates_stem_4, _
                                          lbl_updates_stem_5, lbl_updates_stem_6, _
                                          lbl_updates_stem_7, lbl_updates_stem_8, _
                                          lbl_updates_stem_9, lbl_updates_stem_10}

        grid_updates_stem_i = New Grid() {Grid_updates_stem_1, Grid_updates_stem_2, Grid_updates_stem_3, _
                                          Grid_updates_stem_4, Grid_updates_stem_5, Grid_updates_stem_6, _
                                          Grid_updates_stem_7, Grid_updates_stem_8, Grid_updates_stem_9, Grid_updates_stem_10}

        lbl_nieuwste_versie_stem_i = New Label() {lbl_nieuwste_versie_stem_1, lbl_nieuwste_versie_stem_2, lbl_nieuwste_versie_stem_3, _
                                                  lbl_nieuwste_versie_stem_4, lbl_nieuwste_versie_stem_5, lbl_nieuwste_versie_stem_6, _
                                                  lbl_nieuwste_versie_stem_7, lbl_nieuwste_versie_stem_8, lbl_nieuwste_versie_stem_9, lbl_nieuwste_versie_stem_10}

        lbl_huidige_versie_stem_i = New Label() {lbl_huidige_versie_stem_1, lbl_huidige_versie_stem_2, lbl_huidige_versie_stem_3, _
                                                 lbl_huidige_versie_stem_4, lbl_huidige_versie_stem_5, lbl_huidige_versie_stem_6, _
                                                 lbl_huidige_versie_stem_7, lbl_huidige_versie_stem_8, lbl_huidige_versie_stem_9, lbl_huidige_versie_stem_10}

        lbl_status_download_stem_i = New Label() {lbl_status_download_stem_1, lbl_status_download_stem_2, lbl_status_download_stem_3, _
                                                  lbl_status_download_stem_4, lbl_status_download_stem_5, lbl_status_download_stem_6, _
                                                  lbl_status_download_stem_7, lbl_status_download_stem_8, lbl_status_download_stem_9, lbl_status_download_stem_10}


        btn_download_stem_i = New Button() {btn_download_stem_1, btn_download_stem_2, btn_download_stem_3, btn_download_stem_4, btn_download_stem_5, _
                                            btn_download_stem_6, btn_download_stem_7, btn_download_stem_8, btn_download_stem_9, btn_download_stem_10}

        lijsten_recetten(0, 2)
        gegevens_oefeningen_recetten()
        inlezen_bestand_nieuw_venster()

        If My.Settings.Converter_vervangen = True Then
            RCBox_converteren_vervangen.IsChecked = True
        Else
            RCBox_converteren_vervangen.IsChecked = False
        End If
        controleren_op_uitbreidingen(0)
        CHoxWillkeurigThema.IsChecked = My.Settings.Thema_willekeurig
        thema_instellen(My.Settings.Thema)

        automatisch_downloaden_update(False)

        ' controle update
        If My.Settings.laaste_controle_updates = DateAndTime.DateString Then
            ' geen max 1x/dag controle updates, is reeds gecontroleerd & gedownload indien nodig
        Else
            ' The date string stored after a check limits this block to one run per calendar day;
            ' it is saved at once so a restart on the same day skips it.
            controleren_updates()
            My.Settings.laaste_controle_updates = DateAndTime.DateString
            My.Settings.Save()
        End If
        ' This call runs on every load, apart from the once-a-day block above.
        controleren_updates()

        If My.Settings.Animatie = True Then
            CBox_animatie.IsChecked = True
        Else
            CBox_animatie.IsChecked = False
        End If

        ' Turns image_laden one full circle every 600 seconds without end; the centre comes from
        ' the image's size at this moment and does not follow later resizing.
        If My.Settings.Animatie = True Then
            Dim rotateAnimation As New DoubleAnimation()
            rotateAnimation.From = 0
            rotateAnimation.To = 360
            rotateAnimation.Duration = New Duration(TimeSpan.FromSeconds(600))
            rotateAnimation.RepeatBehavior = RepeatBehavior.Forever ' Repeat forever
            Dim rotateTransform As New RotateTransform
            rotateTransform.CenterX = image_laden.ActualWidth / 2 ' Set the center of the rotation to the middle of the image
            rotateTransform.CenterY = image_laden.ActualHeight / 2
            image_laden.RenderTransform = rotateTransform
            rotateTransform.BeginAnimation(RotateTransform.AngleProperty, rotateAnimation) ' Begin the animation
        End If

        Dim binding_lijsten As New Binding
        binding_lijsten.UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged

        ' The list view takes its rows from RijCollectie on the view model.
        Listview_lijsten.ItemsSource = Me.Listviewmodel_lijsten.RijCollectie
        Listview_lijsten.DataContext = binding_lijsten

        ' Any exception from the taskbar progress call is ignored so the rest of loading still
        ' runs.
        Try
            Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Paused, Me)
        Catch ex As Exception
        End Try

        Grid_recentelijsten.ItemsSource = class_verzameling_recente_lijsten.Verzameling_recente_lijsten

        ' The one-second interval matches the single-second increment in timer_oefeningen_tick;
        ' the handler is attached only here, so the exercise timer shows nothing before the window
        ' has loaded.
        Timer_oefeningen.Interval = TimeSpan.FromMilliseconds(1000)
        AddHandler Timer_oefeningen.Tick, AddressOf Me.timer_oefeningen_tick
        ' The double-click handler is added as a routed event on the grid itself, so double clicks
        ' inside the recent lists grid reach MouseDoubleClick_recente_lijsten.
        Grid_recentelijsten.AddHandler(Control.MouseDoubleClickEvent, New Input.MouseButtonEventHandler(AddressOf Me.MouseDoubleClick_recente_lijsten))
        recente_lijsten_weergeven()

        Dim splitsen() As String
        ' standaard_voorlezen holds two space-separated values, first for the question and second
        ' for the answer, each converted to a Boolean; it needs at least two parts or indexing
        ' fails.
        splitsen = Split(My.Settings.standaard_voorlezen, " ")
        RCheckbox_vraag.IsChecked = splitsen(0)
        RCheckbox_antwoord.IsChecked = splitsen(1)

        SliderLettertype.Value = My.Settings.lettertypegroote
        Btn_statusbar_home.Visibility = Windows.Visibility.Hidden


        ' An empty registration means a first run: the registration page opens, the ribbon is
        ' disabled and a language is chosen from the installed UI culture, "nl" giving 0, "fr"
        ' giving 1 and "en" or anything else giving 2; an exception there falls back to 0.
        If My.Settings.Registratie = "" Then
            RBtn_Registreren_Click(sender, e)
            Ribbon.IsEnabled = False
            Try ' beste taal instellen
                If My.Computer.Info.InstalledUICulture.TwoLetterISOLanguageName = "nl" Then
                    My.Settings.Taal = 0
                ElseIf My.Computer.Info.InstalledUICulture.TwoLetterISOLanguageName = "en" Then
                    My.Settings.Taal = 2
                ElseIf My.Computer.Info.InstalledUICulture.TwoLetterISOLanguageName = "fr" Then
                    My.Settings.Taal = 1
                ElseIf My.Computer.Info.InstalledUICulture.TwoLetterISOLanguageName = "ietsanders" Then
                    My.Settings.Taal = 2
                Else
                    ' engels
                    My.Settings.Taal = 2
                End If
                Try
                    RibbonGAllery_taal.SelectedItem = (Ribbon_GAllery_taal_aantal.Items.Item(My.Settings.Taal))
                Catch ex As Exception
                End Try
            Catch ex As Exception
                My.Settings.Taal = 0
            End Try
        Else
            Dim reden_verplichte_registratie() As String
            ' Registration is stored as lines split on CRLF; the code reads index 0 as name, 1 as
            ' OS, 2 as version, 3 as email, 4 as computer name and 5 as age, so at least six lines
            ' are needed. A seven-line record is always sent again with current details.
            reden_verplichte_registratie = Split(My.Settings.Registratie, vbCrLf)
            If reden_verplichte_registratie.Length = 7 Then
                txt_naam_registratie.Text = reden_verplichte_registratie(0)
                txt_besturingssysteem_registratie.Text = My.Computer.Info.OSFullName
                txt_examorgana_versie_registratie.Text = My.Application.huidige_versie
                txt_email_registratie.Text = reden_verplichte_registratie(3)
                txt_leeftijd_registratie.Text = reden_verplichte_registratie(5)
                txt_computer_naam_registratie.Text = My.Computer.Name
                Btn_registreren_registreren_Click(sender, e)
            Else
                ' For records of any other length each field that differs from this machine (OS,
                ' version, computer name) fills the form again and re-registers, so up to three
                ' registrations can run in one load.
                If My.Computer.Info.OSFullName <> reden_verplichte_registratie(1) Then
                    txt_naam_registratie.Text = reden_verplichte_registratie(0)
                    txt_besturingssysteem_registratie.Text = My.Computer.Info.OSFullName
                    txt_examorgana_versie_registratie.Text = My.Application.huidige_versie
                    txt_email_registratie.Text = reden_verplichte_registratie(3)
                    txt_leeftijd_registratie.Text = reden_verplichte_registratie(5)
                    txt_computer_naam_registratie.Text = My.Computer.Name
                    Btn_registreren_registreren_Click(sender, e)
                End If
                If My.Application.huidige_versie <> reden_verplichte_registratie(2) Then
                    txt_naam_registratie.Text = reden_verplichte_registratie(0)
                    txt_besturingssysteem_registratie.Text = My.Computer.Info.OSFullName
                    txt_examorgana_versie_registratie.Text = My.Application.huidige_versie
                    txt_email_registratie.Text = reden_verplichte_registratie(3)
                    txt_leeftijd_registratie.Text = reden_verplichte_registratie(5)
                    txt_computer_naam_registratie.Text = My.Computer.Name
                    Btn_registreren_registreren_Click(sender, e)
                End If
                If My.Computer.Name <> reden_verplichte_registratie(4) Then
                    txt_naam_registratie.Text = reden_verplichte_registratie(0)
                    txt_besturingssysteem_registratie.Text = My.Computer.Info.OSFullName
                    txt_examorgana_versie_registratie.Text = My.Application.huidige_versie
                    txt_email_registratie.Text = reden_verplichte_registratie(3)
                    txt_leeftijd_registratie.Text = reden_verplichte_registratie(5)
                    txt_computer_naam_registratie.Text = My.Computer.Name
                    Btn_registreren_registreren_Click(sender, e)
                End If
            End If
        End If

        ' The ribbon is disabled above on a first run, so the feedback worker does not start in
        ' that case.
        If Ribbon.IsEnabled = True Then
            bgw_feedback_antwoord.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' The array has three rows, so Length / 3 - 1 is the current last column index; ReDim Preserve
    ''' can only grow the last dimension and adds hoeveel columns while keeping the contents.
    ''' Example: a 3 by 5 array has Length 15, last index 4, and hoeveel 2 gives last index 6.
    ''' </summary>
    Public Sub uitbreiden_lijsten_geopend_(hoeveel)
        ReDim Preserve Gegevens_geopende_lijsten(2, ((Gegevens_geopende_lijsten.Length / 3) - 1) + hoeveel)
    End Sub

    Private Sub Btn_lijst_openen_bestand_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_lijst_openen_bestand.Click
        If Gegevens_geopende_lijsten(0, 0) = "0" Then ' leegmaken om nieuwe lijsten te lezen
            Btn_lijst_openen_toevoegen_Click(sender, e)
        Else
            Dim ofd As New OpenFileDialog
            ofd.Multiselect = True
            ofd.DefaultExt = (".exa")
            ofd.Filter = taal(228)
            ofd.Title = taal(227)
            ' The dialog result is not read; cancelling leaves FileNames empty and the method
            ' returns below.
            ofd.ShowDialog()

            Dim lijsten() As String = ofd.FileNames
            If lijsten.Length = 0 Then
                Exit Sub
            End If
            ' Only paths that exist are joined, with "$$$" between them; the first path starts the
            ' string anew, and each missing file only raises an error box.
            For i As Integer = 0 To lijsten.Length - 1
                If My.Computer.FileSystem.FileExists(lijsten(i)) Then
                    If i = 0 Then
                        lijsten_met_komma = lijsten(i)
                    Else
                        lijsten_met_komma = lijsten_met_komma & "$$$" & lijsten(i)
                    End If
                Else
                    MessageBox.Show(taal(229) & lijsten(i) & taal(230), taal(231), MessageBoxButton.OK, MessageBoxImage.Error)
                End If
            Next
            ' The joined string is handed to a new window instead of this one.
            My.Application.nieuw_venster(lijsten_met_komma)
        End If
    End Sub

    ''' <summary>
    ''' Row 1 of Gegevens_geopende_lijsten keeps the number of opened files in column 0 and the
    ''' paths in columns 1 up to that number.
    ''' </summary>
    Private Sub Btn_lijst_openen_toevoegen_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_lijst_openen_toevoegen.Click
        welke_pagina_nu = "0"
        Dim ofd As New OpenFileDialog
        ofd.Multiselect = True
        ofd.DefaultExt = (".exa")
        ofd.Filter = taal(228)
        ofd.Title = taal(227)
        ofd.ShowDialog()

        Dim lijsten() As String = ofd.FileNames
        If lijsten.Length = 0 Then
        Else
            ' Grows the array when the new count would pass the last column. Example: 3 files,
            ' last index 4 and 4 new files give 7 > 4, so it grows by 3 to last index 7.
            If (Gegevens_geopende_lijsten(1, 0) + lijsten.Length) > ((Gegevens_geopende_lijsten.Length / 3) - 1) Then
                ' ruimer maken voor nieuwe lijsten
                uitbreiden_lijsten_geopend_(Gegevens_geopende_lijsten(1, 0) + lijsten.Length - ((Gegevens_geopende_lijsten.Length / 3) - 1))
            End If
            For i As Integer = 0 To lijsten.Length - 1
                If My.Computer.FileSystem.FileExists(lijsten(i)) Then
                    ' The count is raised before storing, so each new path lands in the next free
                    ' column after the previous ones.
                    Gegevens_geopende_lijsten(1, 0) = Gegevens_geopende_lijsten(1, 0) + 1
                    Gegevens_geopende_lijsten(1, Gegevens_geopende_lijsten(1, 0)) = lijsten(i)
                Else
                    MessageBox.Show(taal(229) & lijsten(i) & taal(230), taal(231), MessageBoxButton.OK, MessageBoxImage.Error)
                End If
            Next
            ' Reads all listed files once after the loop, even when every chosen file was missing.
            Bestanden_inlezen()
        End If
    End Sub
End Class
