Imports System.ComponentModel
Imports System.Timers
Imports System.Windows
Imports System.Windows.Documents
Imports System.Windows.Media

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

    'Start van de code voor: Oefening Starten > Tab lijsten maken.
#Region "Oefening Starten > Tab lijsten maken"

#Region "Lijsten zoeken"

    'Alle code is gekopieerd van Oefening Zoeken, enkel de namen van de objecten zijn aangepast naar het scherm van lijsten maken.
    'Zoeken met progressbar
    'In deze Bgw wordt de code geladen van het effectief zoeken (subrutine zoeken)
    Public Sub bgw_zoeken_lijsten_maken_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_zoeken_lijsten_maken.DoWork
        ' This runs on the worker thread, where WPF controls may not be read. That is why it gets
        ' zoeken_bgw_txt_zoeken_lijst_maken and not Txt_zoeken_lijst_maken.Text.
        zoeken(zoeken_bgw_txt_zoeken_lijst_maken)
    End Sub
    ''' <summary>
    ''' When the worker is started from the UI thread, this handler runs on the UI thread, so it can
    ''' update the flow document directly.
    ''' </summary>
    Private Sub bgw_zoeken_lijsten_maken_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_zoeken_lijsten_maken.RunWorkerCompleted
        If e.Cancelled = True Then 'Als gebruiker zoeken annuleert
            MessageBox.Show("geanulleerd")
        Else 'Als het zoeken voltooid is.
            Try

                ' The value "-1" means the search term was too short. In that case the result box
                ' is cleared and only an empty line is shown, with no count.
                If Me.Listviewmodel_lijsten.Gevonden_overeenkomsten = "-1" Then 'Als de zoekterm te kort is
                    flowdocument_zoeken_lijsten_maken.Blocks.Clear()

                    Dim Fout As New Paragraph
                    ' A paragraph holding just a line break keeps the result box from being empty.
                    Fout.Inlines.Add(vbCrLf)
                    flowdocument_zoeken_lijsten_maken.Blocks.Add(Fout)

                ElseIf Me.Listviewmodel_lijsten.Gevonden_overeenkomsten > 0 Then 'Als de ze term steekwoorden bevat
                    flowdocument_zoeken_lijsten_maken.Blocks.Clear()
                    Dim bold_overeenkomsten As New Bold
                    bold_overeenkomsten.Inlines.Add(Txt_zoeken_lijst_maken.Text)
                    bold_overeenkomsten.Foreground = Brushes.Red
                    Dim overeenkomsten As New Paragraph
                    overeenkomsten.Inlines.Add(taal(108, -1))
                    overeenkomsten.Inlines.Add(bold_overeenkomsten)
                    ' Exactly one match uses the singular text taal(250), which has no number.
                    ' Every other count uses the plural text with the number in front.
                    If Me.Listviewmodel_lijsten.Gevonden_overeenkomsten = 1 Then
                        overeenkomsten.Inlines.Add(":" & vbCrLf & taal(250, -1))
                    Else
                        ' The count is joined straight to taal(251) with no space, and the same
                        ' holds for taal(252) and taal(253) below. Those texts must carry their
                        ' own leading space. For example, 3 matches in 2 rows adds "3" & taal(251)
                        ' and then "2" & taal(253).
                        overeenkomsten.Inlines.Add(":" & vbCrLf & Me.Listviewmodel_lijsten.Gevonden_overeenkomsten & taal(251, -1))
                    End If

                    If Me.Listviewmodel_lijsten.Gevonden_rijen = 1 Then
                        overeenkomsten.Inlines.Add(Me.Listviewmodel_lijsten.Gevonden_rijen & taal(252, -1))
                    Else
                        overeenkomsten.Inlines.Add(Me.Listviewmodel_lijsten.Gevonden_rijen & taal(253, -1))
                    End If

                    flowdocument_zoeken_lijsten_maken.Blocks.Add(overeenkomsten)

                Else 'Als de zoek term Geen overeenkomsten is.
                    flowdocument_zoeken_lijsten_maken.Blocks.Clear()

                    Dim bold_overeenkomsten As New Bold
                    bold_overeenkomsten.Inlines.Add(Txt_zoeken_lijst_maken.Text)
                    bold_overeenkomsten.Foreground = Brushes.Red

                    Dim overeenkomsten As New Paragraph
                    overeenkomsten.Inlines.Add(taal(108, -1))
                    overeenkomsten.Inlines.Add(bold_overeenkomsten)
                    overeenkomsten.Inlines.Add(":" & vbCrLf & taal(109, -1))

                    flowdocument_zoeken_lijsten_maken.Blocks.Add(overeenkomsten)

                End If

                ' Een nieuwe zoekactie uitvoeren als gebruiker intussen gewijzigd heeft
                If Not Me.Listviewmodel_lijsten.Gezocht_op = Txt_zoeken_lijst_maken.Text Then
                    ' If the user typed while the search ran, the search is started again.
                    ' Gezocht_op must hold the term the worker searched on, or this check repeats
                    ' or skips searches. The handler gets Nothing as its event arguments, so it
                    ' must not read them.
                    Txt_zoeken_lijst_maken_TextChanged(sender, Nothing)
                End If

            Catch ex As Exception

            End Try
        End If
    End Sub

    'Alle rijen weergeven
    Private Sub Btn_Alle_rijen_weergeven_lijsten_maken_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_Alle_rijen_weergeven_lijsten_maken.Click
        ' Setting the text raises TextChanged, so this goes through the normal search path and
        ' needs no extra call.
        Txt_zoeken_lijst_maken.Text = taal(107, -1)
    End Sub

    'Wat weergeven / verbergen
    Private Sub Btn_weergeven_verbergen_hint_fouten_lijsten_maken_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_weergeven_verbergen_hint_fouten_lijsten_maken.Click
        ' The button caption is the only record of whether the columns are shown. When it reads
        ' taal(254) the columns are hidden, so the caption and the visibility must always change
        ' together.
        If Btn_weergeven_verbergen_hint_fouten_lijsten_maken.Content = taal(254, -1) Then
            Btn_weergeven_verbergen_hint_fouten_lijsten_maken.Content = taal(255, -1)
            GridViewColumn_Hint.Visibility = Windows.Visibility.Visible
            GridViewColumn_Schrijffouten.Visibility = Windows.Visibility.Visible
        Else
            GridViewColumn_Hint.Visibility = Windows.Visibility.Hidden
            GridViewColumn_Schrijffouten.Visibility = Windows.Visibility.Hidden
            Btn_weergeven_verbergen_hint_fouten_lijsten_maken.Content = taal(254, -1)
        End If
    End Sub

#End Region

    'Tab instellingen
    'lettertype instellingen lijsten aanpassen
    Private Sub SliderLettertype_ValueChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Double)) Handles SliderLettertype.ValueChanged
        ' Slider positions 0 to 7 give sizes of 8, 10, 13, 15, 20, 25, 30 and 35. Math.Round
        ' rounds halves to the even number, so 2.5 gives position 2 (13) and 3.5 gives position 4
        ' (20). Any other position changes nothing.
        Select Case Math.Round(SliderLettertype.Value)
            Case 0
                Lbl_grote_lettertype.Content = "8"
                Lbl_samengevat_lettertype.Content = taal(256, -1)
                Lbl_samengevat_lettertype.FontSize = 8
                ' The label above is drawn at the chosen size as a preview. This call applies the
                ' same size to the exercise screens.
                lettertypegrote_toepassen_oef(8)
            Case 1
                Lbl_grote_lettertype.Content = "10"
                Lbl_samengevat_lettertype.Content = taal(257, -1)
                Lbl_samengevat_lettertype.FontSize = 10
                lettertypegrote_toepassen_oef(10)
            Case 2
                Lbl_grote_lettertype.Content = "13"
                Lbl_samengevat_lettertype.Content = taal(258, -1)
                Lbl_samengevat_lettertype.FontSize = 13
                lettertypegrote_toepassen_oef(13)
            Case 3
                Lbl_grote_lettertype.Content = "15"
                Lbl_samengevat_lettertype.Content = taal(259, -1)
                Lbl_samengevat_lettertype.FontSize = 15
                lettertypegrote_toepassen_oef(15)
            Case 4
                Lbl_grote_lettertype.Content = "20"
                Lbl_samengevat_lettertype.Content = taal(260, -1)
                Lbl_samengevat_lettertype.FontSize = 20
                lettertypegrote_toepassen_oef(20)
            Case 5
                Lbl_grote_lettertype.Content = "25"
                Lbl_samengevat_lettertype.Content = taal(261, -1)
                Lbl_samengevat_lettertype.FontSize = 25
                lettertypegrote_toepassen_oef(25)
            Case 6
                Lbl_grote_lettertype.Content = "30"
                Lbl_samengevat_lettertype.Content = taal(262, -1)
                Lbl_samengevat_lettertype.FontSize = 30
                lettertypegrote_toepassen_oef(30)
            Case 7
                Lbl_grote_lettertype.Content = "35"
                Lbl_samengevat_lettertype.Content = taal(263, -1)
                Lbl_samengevat_lettertype.FontSize = 35
                lettertypegrote_toepassen_oef(35)
        End Select
    End Sub
    ''' <summary>
    ''' This sets one size for the fill-in, multiple-choice and training screens. All nine choice
    ''' buttons are set, so a new choice button must also be added here.
    ''' </summary>
    Sub lettertypegrote_toepassen_oef(ByVal groote As Integer)

        'Opgeven in de grootte van de letter in de verschillende onderdelen.
        'Deze aanpassing voor de titel, het antwoord en de vraag in de invulling en de treningsmodus.
        lbl_vrg_oef_invul.FontSize = groote
        txt_ant_oef_invul.FontSize = groote
        lbl_inhoud_vraag_invul.FontSize = groote
        lbl_inhoud_Invullen_invul.FontSize = groote

        'Dit is voor het teken bij de meerkeuze vragen
        lbl_vrg_oef_meerkeuze.FontSize = groote
        lbl_inhoud_vraag_meerkeuze.FontSize = groote
        lbl_inhoud_antwoord_meerkeuze.FontSize = groote
        Rbtn_keuze1_oef_meerkeuze.FontSize = groote
        Rbtn_keuze2_oef_meerkeuze.FontSize = groote
        Rbtn_keuze3_oef_meerkeuze.FontSize = groote
        Rbtn_keuze4_oef_meerkeuze.FontSize = groote
        Rbtn_keuze5_oef_meerkeuze.FontSize = groote
        Rbtn_keuze6_oef_meerkeuze.FontSize = groote
        Rbtn_keuze7_oef_meerkeuze.FontSize = groote
        Rbtn_keuze8_oef_meerkeuze.FontSize = groote
        Rbtn_keuze9_oef_meerkeuze.FontSize = groote

        'Deze aanpassing voor de authodidactische vragen
        lbl_vrg_oef_training.FontSize = groote
        lbl_inhoud_vraag_training.FontSize = groote
        lbl_inhoud_antwoord_training.FontSize = groote
        lbl_ant_oef_training.FontSize = groote

    End Sub
    'stadaard lettertype instellingen lijsten aanpassen
    Private Sub RBtnstandaard_lettertype_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RBtnstandaard_lettertype.Click
        ' The saved value is the slider position as text, not the point size. A size of 25 is
        ' stored as "5".
        My.Settings.lettertypegroote = Math.Round(SliderLettertype.Value).ToString
        My.Settings.Save()
    End Sub

    'Tab voorlezen
    Private Sub RBtn_alsstandaard_voorlezen_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RBtn_alsstandaard_voorlezen.Click
        With My.Settings
            ' This is stored as two Boolean texts with one space between them, question first and
            ' answer second, for example "True False". Code that reads this setting depends on
            ' that order.
            .standaard_voorlezen = RCheckbox_vraag.IsChecked & " " & RCheckbox_antwoord.IsChecked
        End With
        My.Settings.Save()
    End Sub

    'Tab lijstvoorkeuren 
    'Wat opvragen
    Private Sub Listbox_wat_opvragen_oefening_starten_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles Listbox_wat_opvragen_oefening_starten.SelectionChanged
        'Als de listitem bij willekeurig gekozen is, een expander weergeven. Bij een andere item deze verbergen.
        If Listbox_wat_opvragen_oefening_starten.SelectedIndex = 1 Then
            ' Index 1 is the random item, so the order of the items in the list box must stay the
            ' same.
            Expander_aantalsteekproeven.IsExpanded = True
        Else
            Expander_aantalsteekproeven.IsExpanded = False
        End If
    End Sub

#End Region
    'Einde van de code voor: Oefening Starten > Tab lijsten maken.

    Private Sub txtblock_info_ster_klik_hier_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles txtblock_info_ster_klik_hier.MouseDown
        ' This only checks that a network connection exists, not that the site can be reached. The
        ' Try block below handles failures to open the page.
        If Not My.Computer.Network.IsAvailable Then
            MessageBox.Show("Op dit moment hebt u geen internetverbinding! Gelieve het later nog eens te proberen!", "Geen internetverbinding", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            Try
                ' WScript.Shell is created late-bound. Run opens the address in the program
                ' Windows links to web links.
                Dim Webbrowser = CreateObject("WScript.Shell")
                Webbrowser.Run("http://www.voorbeeldsite.example/Website/Examorgana/pagina's/gebruikersvoorwaarden.html")
                Webbrowser = Nothing
            Catch ex As Exception
                MessageBox.Show("Het lukt examorgana 13 niet om het Examorgana Downloacentrum weer te geven. U kunt deze zelf openen door te surfen naar 'http://www.voorbeeldsite.example/Examorgana/Downloadcentrum/index.html'", "Fout", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try

        End If
    End Sub

    'Onder aan het programma wordt er een statusbalk weergeven.
    'Als men met de muis tegen de onderkant van het venster scrooled, wordt er een statusbalk weergegeven.
    'Bij aanklikking van het ruitje wordt terug naar de hoofdpagina gesprongen.
    Private Sub Btn_statusbar_home_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Btn_statusbar_home.MouseDown
        weergeven_pagina(True, "")
        ' The first ribbon tab is selected together with the home page. Tab order in the ribbon
        ' decides which tab this is.
        Ribbon.SelectedItem = (Ribbon.Items.Item(0))
    End Sub

End Class
