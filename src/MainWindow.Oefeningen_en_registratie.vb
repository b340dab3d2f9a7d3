' Implements three ribbon pages of the main window: an about page, an exercise setup page and a
' registration page. The about page is rebuilt into a flow document from localized strings and
' settings every time it is opened. On the exercise page the user first picks a kind (fill-in,
' multiple choice or training) with one of three buttons. That choice sets oefeningen_voorlopig,
' loads that kind's saved defaults into the controls and enables the start button, and the
' save-defaults and start handlers both branch on that value. The registration page prefills a
' form from the stored registration and validates it before building an HTML text and starting a
' background worker.
Imports System.Windows.Markup
Imports System.ComponentModel
Imports System.Windows.Controls.Primitives
Imports System.Windows.Documents
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Microsoft.Win32
Imports System.Windows
Imports Microsoft.WindowsAPICodePack.Dialogs
Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

#Region "Ribbontab, Over examorgana"
    ''' <summary>
    ''' Builds the about page from scratch. The blocks are cleared first so that repeated visits do
    ''' not stack duplicate paragraphs. The license paragraph depends on how many CRLF-separated
    ''' lines My.Settings.Registratie holds: exactly seven gives a red paragraph with one text, and
    ''' any other count shows a different text followed by the product ID.
    ''' </summary>
    Sub over_examorgana_aanpassen()
        flowdocument_about_examorgana.Blocks.Clear()
        Dim paragraph_over_examorgana As New Paragraph
        paragraph_over_examorgana.FontSize = 25
        'Algemene info over examorgana
        Dim bold_over_examorgana As New Bold()
        bold_over_examorgana.Inlines.Add("Examorgana 13" & vbCrLf & taal(167) & My.Application.huidige_versie & vbCrLf)


        paragraph_over_examorgana.Inlines.Add(bold_over_examorgana)
        flowdocument_about_examorgana.Blocks.Add(paragraph_over_examorgana)
        '--------------------------------------------------------------------------
        'Licentietype laten zien
        Dim lijstje_om_te_zien_welkelicentie() As String
        lijstje_om_te_zien_welkelicentie = Split(My.Settings.Registratie, vbCrLf)
        If lijstje_om_te_zien_welkelicentie.Length = 7 Then

            Dim paragraph_licentietype As New Paragraph
            paragraph_licentietype.FontSize = 15
            paragraph_licentietype.Foreground = Windows.Media.Brushes.Red
            Dim bold_licentietype As New Bold()
            bold_licentietype.Inlines.Add(taal(169) & vbCrLf)
            paragraph_licentietype.Inlines.Add(bold_licentietype)
            paragraph_licentietype.Inlines.Add(taal(168))
            flowdocument_about_examorgana.Blocks.Add(paragraph_licentietype)

        Else
            Dim paragraph_licentietype As New Paragraph
            paragraph_licentietype.FontSize = 15
            Dim bold_licentietype As New Bold()
            bold_licentietype.Inlines.Add(taal(169) & vbCrLf)
            paragraph_licentietype.Inlines.Add(bold_licentietype)
            paragraph_licentietype.Inlines.Add(taal(170))
            paragraph_licentietype.Inlines.Add(vbCrLf & taal(172) & My.Settings.Product_ID.ToString & ".")
            flowdocument_about_examorgana.Blocks.Add(paragraph_licentietype)

        End If
        '-------------------------------------------------------------------------------
        'Copyright info over het gebruik van examorgana
        Dim paragraph_copyright As New Paragraph
        paragraph_copyright.FontSize = 15
        Dim bold_copyright As New Bold()
        bold_copyright.Inlines.Add(vbCrLf & taal(171) & vbCrLf)
        paragraph_copyright.Inlines.Add(bold_copyright)
        paragraph_copyright.Inlines.Add(taal(4))
        flowdocument_about_examorgana.Blocks.Add(paragraph_copyright)
    End Sub
    ''' <summary>
    ''' The content is regenerated before page "8" is shown, so a registration made since the last
    ''' visit is reflected.
    ''' </summary>
    Private Sub RBtn_over_Examorgana_Click(sender As Object, e As RoutedEventArgs) Handles RBtn_over_Examorgana.Click
        over_examorgana_aanpassen()
        weergeven_pagina(True, "8")

    End Sub
#End Region
#Region "Ribbontab, Oefeningen"
    '---------------------------------------------------------------------------------------

#Region "ribontab-> Oefeningen"

    '---------------------------------------------------------------------------------------
    Private Sub Btn_oefening_starten_ribon_leren_Click(sender As Object, e As RoutedEventArgs) Handles Btn_oefening_starten_ribon_leren.Click
        ' Opens the setup page in a neutral state: start is disabled and every kind-specific
        ' expander is collapsed and disabled. The user must click one of the kind buttons, which
        ' sets oefeningen_voorlopig and enables start again.
        weergeven_pagina(True, "9")
        Btn_start_oefeningen_starten.IsEnabled = False
        Expander_algemeen_oefening_starten.IsExpanded = False
        Expander_invullen_oefening_starten.IsExpanded = False
        Expander_invullen_oefening_starten.IsEnabled = False
        Expander_Training_oefening_starten.IsExpanded = False
        Expander_Meerkeuze_oefening_starten.IsExpanded = False
        Expander_Training_oefening_starten.IsEnabled = False
        Expander_Meerkeuze_oefening_starten.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Reads the saved defaults for the current kind into the oef_nu_* fields, then pushes them
    ''' into the controls. Each setting is a space-separated string with the fields in this order:
    ''' repeat-errors flag, manner index, sample size (-1 means all rows), direction index, and an
    ''' optional kind-specific fifth field. Because the loop only assigns positions that exist, a
    ''' shorter string leaves the later fields at their previous values.
    ''' </summary>
    Sub instellingen_oefeningen_laden()
        ' Any conversion failure, for example a non-numeric field, jumps to the empty Catch.
        ' Loading then stops silently, and controls already set keep their new values.
        Try
            Select Case oefeningen_voorlopig
                '#Region "Invullen"
                Case 1
                    Dim instellingen As String()
                    instellingen = Split(My.Settings.stan_instellingen_oef_invul, " ")
                    For i = 0 To instellingen.Length - 1
                        Select Case i
                            Case 0 'herhalen
                                oef_nu_fouten_herhalen = instellingen(0)
                            Case 1 'Manier van oefenen
                                oef_nu_manier = instellingen(1)
                            Case 2 'aantal opvragen
                                oef_nu_steekproef = instellingen(2)
                            Case 3 'Richting
                                oef_nu_richting = instellingen(3)
                            Case 4 'Spelfouten herhalen
                                ' For fill-in the fifth field is the spelling-mistakes flag. For
                                ' example "1 0 -1 1 1" checks both repeat boxes.
                                oef_nu_spelfouten = instellingen(i)
                        End Select
                    Next
                    If oef_nu_spelfouten = "1" Then
                        Chbox_spelfouten_herhalen_oefening_starten.IsChecked = True
                    Else : Chbox_spelfouten_herhalen_oefening_starten.IsChecked = False
                    End If
                    '#End Region
                    '#Region "Meerkeuze"
                Case 2
                    Dim instellingen As String()
                    instellingen = Split(My.Settings.stan_instellingen_oef_meerkeuze, " ")
                    For i = 0 To instellingen.Length - 1
                        Select Case i
                            Case 0 'herhalen
                                oef_nu_fouten_herhalen = instellingen(0)
                            Case 1 'Manier van oefenen
                                oef_nu_manier = instellingen(1)
                            Case 2 'aantal opvragen
                                oef_nu_steekproef = instellingen(2)
                            Case 3 'Richting
                                oef_nu_richting = instellingen(3)
                            Case 4 'aantal keuzes
                                ' For multiple choice the fifth field is the number of choices,
                                ' stored as a count rather than a combobox index.
                                oef_nu_aantal_keuzes = instellingen(4)
                        End Select
                    Next
                    ' The combobox starts at three choices, so index = count - 3. For example a
                    ' stored 5 selects index 2. The save and start handlers apply the inverse +3.
                    Combobox_keuzes_meerkeuze_oefening_starten.SelectedIndex = oef_nu_aantal_keuzes - 3
                    '#End Region
                    '#Region "Training"
                Case 3
                    Dim instellingen As String()
                    instellingen = Split(My.Settings.stan_instellingen_oef_training, " ")
                    For i = 0 To instellingen.Length - 1
                        Select Case i
                            Case 0 'herhalen
                                oef_nu_fouten_herhalen = instellingen(0)
                            Case 1 'Manier van oefenen
                                oef_nu_manier = instellingen(1)
                            Case 2 'aantal opvragen
                                oef_nu_steekproef = instellingen(2)
                            Case 3 'Richting
                                oef_nu_richting = instellingen(3)
                        End Select
                    Next
                    '#End Region
            End Select
            ' The sentinel "-1" selects the "all rows" entry. Any other value selects the sample
            ' entry and shows the number in the text box.
            If oef_nu_steekproef = "-1" Then
                Listbox_wat_opvragen_oefening_starten.SelectedIndex = 0
            Else
                Listbox_wat_opvragen_oefening_starten.SelectedIndex = 1
                Txt_aantal_steekproef_oefening_starten.Text = oef_nu_steekproef
            End If
            ' The string fields are converted implicitly to integer indexes here.
            Listbox_manier_oefening_starten.SelectedIndex = oef_nu_manier
            Listbox_Richting_oefening_starten.SelectedIndex = oef_nu_richting
            If oef_nu_fouten_herhalen = "1" Then
                Chbox_fouten_herhalen_oefening_starten.IsChecked = True
            Else : Chbox_fouten_herhalen_oefening_starten.IsChecked = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current control values as the defaults for the selected kind. The layout must
    ''' match what instellingen_oefeningen_laden reads: same field order, space separator, flags as
    ''' "1"/"0". Example: repeat checked, manner 2, all rows, direction 0, spelling unchecked gives
    ''' "1 2 -1 0 0" for fill-in.
    ''' </summary>
    Private Sub Btn_standaard_instellen_instelligen_oef_Click(sender As Object, e As RoutedEventArgs) Handles Btn_standaard_instellen_instelligen_oef.Click
        '#Region "Waardes"
        Dim herhalen_invul As String
        Dim manier_invul As String
        Dim steekproef_invul As String
        Dim richting_invul As String
        Dim spelfouten_invul As String
        If Chbox_fouten_herhalen_oefening_starten.IsChecked = True Then
            herhalen_invul = "1"
        Else
            herhalen_invul = "0"
        End If
        manier_invul = Listbox_manier_oefening_starten.SelectedIndex
        ' An empty sample box counts as "all rows", just like choosing list entry 0, so the saved
        ' value is never an empty field that would shift the positions.
        If Txt_aantal_steekproef_oefening_starten.Text = "" Or Listbox_wat_opvragen_oefening_starten.SelectedIndex = "0" Then
            steekproef_invul = "-1"
        Else
            steekproef_invul = Txt_aantal_steekproef_oefening_starten.Text
        End If
        richting_invul = Listbox_Richting_oefening_starten.SelectedIndex
        '#End Region

        Select Case oefeningen_voorlopig
            Case 1
                '#Region "Invullen"
                If Chbox_spelfouten_herhalen_oefening_starten.IsChecked = True Then
                    spelfouten_invul = 1
                Else : spelfouten_invul = 0
                End If
                ' Only fill-in appends the spelling flag as its fifth field.
                My.Settings.stan_instellingen_oef_invul = herhalen_invul & " " & manier_invul & " " & steekproef_invul & " " & richting_invul & " " & spelfouten_invul
                '#End Region
            Case 2
                '#Region "Meerkeuze"
                My.Settings.stan_instellingen_oef_meerkeuze = herhalen_invul & " " & manier_invul & " " & steekproef_invul & " " & richting_invul & " " & Combobox_keuzes_meerkeuze_oefening_starten.SelectedIndex + 3
                '#End Region
            Case 3
                '#Region "Training"
                My.Settings.stan_instellingen_oef_training = herhalen_invul & " " & manier_invul & " " & steekproef_invul & " " & richting_invul
                '#End Region
        End Select
        ' Save is called even when oefeningen_voorlopig matches no case. In that case nothing has
        ' changed.
        My.Settings.Save()
    End Sub


    ''' <summary>
    ''' Wired to MouseDown rather than Click. It shows only the training expander, records kind 3,
    ''' loads its defaults and enables start. The kind must be set before the load call, because the
    ''' load branches on it.
    ''' </summary>
    Private Sub Btn_training_oefening_starten_Click(sender As Object, e As RoutedEventArgs) Handles Btn_training_oefening_starten.MouseDown
        '#Region "gui geven aan expanders"
        Expander_algemeen_oefening_starten.IsExpanded = True
        Expander_Training_oefening_starten.Visibility = Windows.Visibility.Visible
        Expander_Meerkeuze_oefening_starten.Visibility = Windows.Visibility.Collapsed
        Expander_invullen_oefening_starten.Visibility = Windows.Visibility.Collapsed
        Expander_invullen_oefening_starten.IsExpanded = False
        Expander_invullen_oefening_starten.IsEnabled = False
        Expander_Training_oefening_starten.IsExpanded = True
        Expander_Meerkeuze_oefening_starten.IsExpanded = False
        Expander_Training_oefening_starten.IsEnabled = True
        Expander_Meerkeuze_oefening_starten.IsEnabled = False
        '#End Region
        oefeningen_voorlopig = 3
        instellingen_oefeningen_laden()
        Btn_start_oefeningen_starten.IsEnabled = True
    End Sub

    ''' <summary>
    ''' Same pattern for multiple choice (kind 2): only its expander is visible and enabled, so the
    ''' choice-count combobox is reachable.
    ''' </summary>
    Private Sub Btn_Meerkeuze_oefening_starten_Click(sender As Object, e As RoutedEventArgs) Handles Btn_Meerkeuze_oefening_starten.MouseDown
        '#Region "Gui"
        Expander_algemeen_oefening_starten.IsExpanded = True
        Expander_invullen_oefening_starten.IsExpanded = False
        Expander_Training_oefening_starten.IsExpanded = False
        Expander_Meerkeuze_oefening_starten.IsExpanded = True
        Expander_invullen_oefening_starten.IsEnabled = False
        Expander_Training_oefening_starten.IsEnabled = False
        Expander_Meerkeuze_oefening_starten.IsEnabled = True
        Expander_Training_oefening_starten.Visibility = Windows.Visibility.Collapsed
        Expander_Meerkeuze_oefening_starten.Visibility = Windows.Visibility.Visible
        Expander_invullen_oefening_starten.Visibility = Windows.Visibility.Collapsed
        '#End Region
        oefeningen_voorlopig = 2
        instellingen_oefeningen_laden()
        Btn_start_oefeningen_starten.IsEnabled = True
    End Sub

    ''' <summary>
    ''' Same pattern for fill-in (kind 1), exposing the spelling-mistakes checkbox.
    ''' </summary>
    Private Sub Btn_invullen_oefening_starten_Click(sender As Object, e As RoutedEventArgs) Handles Btn_invullen_oefening_starten.MouseDown
        '#Region "Gui"
        Expander_algemeen_oefening_starten.IsExpanded = True
        Expander_invullen_oefening_starten.IsExpanded = True
        Expander_Training_oefening_starten.IsExpanded = False
        Expander_Meerkeuze_oefening_starten.IsExpanded = False
        Expander_invullen_oefening_starten.IsEnabled = True
        Expander_Training_oefening_starten.IsEnabled = False
        Expander_Meerkeuze_oefening_starten.IsEnabled = False
        Expander_Training_oefening_starten.Visibility = Windows.Visibility.Collapsed
        Expander_Meerkeuze_oefening_starten.Visibility = Windows.Visibility.Collapsed
        Expander_invullen_oefening_starten.Visibility = Windows.Visibility.Visible
        '#End Region
        oefeningen_voorlopig = 1
        instellingen_oefeningen_laden()
        Btn_start_oefeningen_starten.IsEnabled = True
    End Sub

    ''' <summary>
    ''' Validates the open list and the chosen options, copies them into the oef_nu_* fields and
    ''' starts the exercise. The three preparation and reset calls run before any validation, so
    ''' they also run when the start is refused below.
    ''' </summary>
    Private Sub Btn_start_oefeningen_starten_Click(sender As Object, e As RoutedEventArgs) Handles Btn_start_oefeningen_starten.Click
        '#Region "Fouten houden van vorige"
        lijst_voorbereiden_op_oef()
        gegevens_oefeningen_recetten()
        resetten_punten_oef(0, 7)
        '#End Region

        If Listviewmodel_lijsten.RijCollectie.Count = 0 Then
            ' An empty collection, or a first row with an empty question, counts as "no list
            ' open". The user is sent straight to the open-list handler instead of starting.
            MessageBox.Show("U moet eerst een lijst openen vooralleer u kunt oefenen!", "Fout", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Btn_lijst_openen_bestand_Click(sender, e)
        ElseIf Listviewmodel_lijsten.RijCollectie(0).Vraag = "" Then
            MessageBox.Show("U moet eerst een lijst openen vooralleer u kunt oefenen!", "Fout", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Btn_lijst_openen_bestand_Click(sender, e)
        Else
            Select Case Listbox_wat_opvragen_oefening_starten.SelectedIndex
                Case 0
                    '#Region "Wat opvragen"
                    oef_nu_steekproef = "-1"
                    '#End Region
                Case 1
                    '#Region "Wat opvragen"
                    If IsNumeric(Txt_aantal_steekproef_oefening_starten.Text) = True AndAlso Txt_aantal_steekproef_oefening_starten.Text > 1 AndAlso Txt_aantal_steekproef_oefening_starten.Text < Listviewmodel_lijsten.RijCollectie.Count - 1 Then
                    Else
                        ' The sample size must be numeric, greater than 1 and less than the row
                        ' count minus 1. Example: with 10 rows only 2 to 8 pass. A failure exits
                        ' before any oef_nu_* field is changed.
                        MessageBox.Show("Verkeerd aantal steekproef! Gelieve te veranderen!")
                        Exit Sub
                    End If

                    ' The sample count is kept as the text exactly as typed.
                    oef_nu_steekproef = Txt_aantal_steekproef_oefening_starten.Text
                    '#End Region
            End Select
            '#Region "Algemene instellingen oefeningen"
            oef_nu_manier = Listbox_manier_oefening_starten.SelectedIndex
            oef_nu_richting = Listbox_Richting_oefening_starten.SelectedIndex
            If Chbox_fouten_herhalen_oefening_starten.IsChecked = True Then
                oef_nu_fouten_herhalen = "1"
            Else : oef_nu_fouten_herhalen = "0"
            End If
            '#End Region

            Select Case oefeningen_voorlopig
                Case 1
                    '#Region "Bij invullen"
                    If Chbox_spelfouten_herhalen_oefening_starten.IsChecked = True Then
                        ' Only fill-in carries the spelling flag. The other kinds leave
                        ' oef_nu_spelfouten as it was.
                        oef_nu_spelfouten = "1"
                    Else : oef_nu_spelfouten = "0"
                    End If
                    '#End Region
                Case 2
                    '#Region "Bij Meerkeuze"
                    ' Distractors are drawn from the other rows, so fewer than four rows can't start.
                    If Listviewmodel_lijsten.RijCollectie.Count < 4 Then MessageBox.Show("U kunt de oefeningen niet inoefenen als u minder dan/of 3 rijen hebt ingevuld!") : Exit Sub
                    ' The count of choices is the combobox index plus 3, the same mapping used
                    ' when loading and saving.
                    oef_nu_aantal_keuzes = Combobox_keuzes_meerkeuze_oefening_starten.SelectedIndex + 3
                    ' The choices cannot exceed the other rows available. Example: with 5 rows,
                    ' picking 6 choices (index 3) exceeds 4, so a message shows and the combobox
                    ' is reset to index 1 (5 - 4), which maps back to 4 choices. The start is
                    ' aborted, so the user must press start again.
                    If oef_nu_aantal_keuzes > Listviewmodel_lijsten.RijCollectie.Count - 1 Then MessageBox.Show("U kunt maximaal " & Listviewmodel_lijsten.RijCollectie.Count - 1 & " keuzes instellen!") : oef_nu_steekproef = Listviewmodel_lijsten.RijCollectie.Count - 1 : Combobox_keuzes_meerkeuze_oefening_starten.SelectedIndex = Listviewmodel_lijsten.RijCollectie.Count - 4 : Exit Sub
                    ' The second cap limits the choices to 9 regardless of list length.
                    If oef_nu_aantal_keuzes > 9 Then MessageBox.Show("U kunt maximaal 9 keuzes instellen!") : oef_nu_steekproef = 9 : Exit Sub
                    '#End Region
                Case 3
                    '#Region "Training"

                    '#End Region
            End Select

            ' The page marker mirrors the kind number as a string. The cases are string literals
            ' compared against oefeningen_voorlopig through implicit conversion.
            Select Case oefeningen_voorlopig
                Case "1" : welke_pagina_nu = "1"
                Case "2" : welke_pagina_nu = "2"
                Case "3" : welke_pagina_nu = "3"
            End Select
            ' Runs only after every check above has passed and all oef_nu_* fields are filled.
            ' Afterwards the setup page is hidden and the timer call follows.
            oefeningen_starten()

            '#Region "Gui weer bijzetten"
            weergeven_pagina(False, "0")
            timer_oefeningen_starten(False)
        End If
        '#End Region

    End Sub
#End Region
#End Region
#Region "Ribbontab, Registratie"
    '---------------------------------------------------------------------------------------

#Region " Registratie"

    '---------------------------------------------------------------------------------------
    Private Sub txt_vraag_lijst_maken_TextChanged(sender As Object, e As TextChangedEventArgs)
        ' Removes every colon the user typed, stores the bare text in the view model and writes it
        ' back with exactly one trailing colon. Example: typing "x" after "Frans:" gives
        ' "Frans:x", which becomes "Fransx:". Setting Text raises TextChanged again, but that
        ' nested pass produces the same string, so the loop ends there.
        Dim txtbox As TextBox
        txtbox = sender
        Listviewmodel_lijsten.Vraag = Replace(txtbox.Text, ":", "")
        txt_vraag_lijst_maken.Text = Listviewmodel_lijsten.Vraag & ":"
    End Sub

    ''' <summary>
    ''' Same colon handling as the question header, applied to the answer header and its view-model
    ''' property.
    ''' </summary>
    Private Sub txt_antwoord_lijst_maken_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim txtbox As TextBox
        txtbox = sender
        Listviewmodel_lijsten.Antwoord = Replace(txtbox.Text, ":", "")
        txt_antwoord_lijst_maken.Text = Listviewmodel_lijsten.Antwoord & ":"
    End Sub

    Private Sub RBtn_Registreren_Click(sender As Object, e As RoutedEventArgs) Handles RBtn_Registreren.Click
        If My.Settings.Registratie = "" Then
            'Voor de eerste keer dat je het programma registreert.
            txt_naam_registratie.Text = ""
            txt_besturingssysteem_registratie.Text = My.Computer.Info.OSFullName
            txt_examorgana_versie_registratie.Text = My.Application.huidige_versie
            txt_email_registratie.Text = ""
            txt_computer_naam_registratie.Text = My.Computer.Name
        Else
            'Je hebt het al eens geregistreerd
            Dim Regestratie As String()
            Regestratie = Split(My.Settings.Registratie, vbCrLf)
            If Regestratie.Length = 6 Then
                lbl_titel_registrie.Text = taal(196)
                txt_naam_registratie.Text = Regestratie(0)
                txt_besturingssysteem_registratie.Text = My.Computer.Info.OSFullName
                txt_examorgana_versie_registratie.Text = My.Application.huidige_versie
                txt_email_registratie.Text = Regestratie(3)
                txt_leeftijd_registratie.Text = Regestratie(5)
                txt_computer_naam_registratie.Text = My.Computer.Name
            Else
                lbl_titel_registrie.Text = taal(197)
            End If

            ' The button caption changes whenever any registration is stored, whether or not it
            ' had six lines.
            Btn_registreren_registreren.Content = taal(194)
        End If
        weergeven_pagina(True, 10)
    End Sub

    Private Sub Btn_registreren_registreren_Click(sender As Object, e As RoutedEventArgs) Handles Btn_registreren_registreren.Click
        If txt_naam_registratie.Text.Length < 2 Then
            MessageBox.Show(taal(198), taal(199), MessageBoxButton.OK, MessageBoxImage.Warning)
        Else
            Dim gehelen As String()
            gehelen = Split(txt_email_registratie.Text, "@")
            If txt_email_registratie.Text.Length < 5 Or gehelen.Length = 1 Then
                MessageBox.Show(taal(200), taal(201), MessageBoxButton.OK, MessageBoxImage.Warning)
            Else
                If txt_leeftijd_registratie.Text.Length < 2 Then
                    MessageBox.Show(taal(202), taal(203), MessageBoxButton.OK, MessageBoxImage.Warning)
                Else
                    Ribbon.IsEnabled = True
                    ' Starting a BackgroundWorker that is already running throws, so a busy worker
                    ' only gets a status message.
                    If bgw_registreren.IsBusy = True Then
                        lbl_status_registratie.Content = taal(204)
                    Else
                        naam_registratie = txt_naam_registratie.Text
                        ' The HTML is built in two halves stored in fields. The first ends right
                        ' after the "Product ID:" label, and the second starts at the birth-year
                        ' line. This handler puts nothing between them. The submitted values are
                        ' concatenated into the markup as typed.
                        document_inhoud_registratie = "<html><head><title>Registratie van " & txt_naam_registratie.Text & "</title></head><body><b>" & txt_naam_registratie.Text & ":</b> <i>" & txt_email_registratie.Text & "</i><br/><b>Product ID:</b> "
                        ' The timestamp comes from DateString and TimeOfDay at the moment of the
                        ' click, not when the worker runs.
                        document_inhoud_registratie1 = "<br/><b>Geboortejaar:</b> " & txt_leeftijd_registratie.Text & "<br/><b>Versie van de gebruiker:</b> " & My.Application.huidige_versie & "<br/><br/>Geregistreerd op " & DateString & " om " & TimeOfDay & "</br>" & tekst_copyright & "<br/></body></html>"
                        lbl_status_registratie.Content = taal(205)
                        ' The field values above must be assigned before RunWorkerAsync, since the
                        ' worker starts on another thread as soon as this call is made.
                        bgw_registreren.RunWorkerAsync()
                    End If
                End If
            End If
        End If
    End Sub
#End Region


#End Region


End Class
