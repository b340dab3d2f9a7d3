' Fills in the visible text of the main window by reading entries from taal by number and
' assigning them to ribbon headers and labels, start-screen and list-editor controls, the updates,
' feedback, about, registration and exercise-start pages, and list-box items. Everything happens
' in one pass of taal_initialiseren, and most assignments simply overwrite, so the pass can be
' repeated. A few steps change a value only under a condition: the question and answer column
' names and the feedback comment box. Many indexes feed more than one control, so changing one
' entry changes every place that reads it.
Imports System.Windows.Media
Imports Microsoft.Windows.Controls.Ribbon
Partial Public Class MainWindow
    Inherits RibbonWindow


    ''' <summary>
    ''' Every statement dereferences a named control, so this has to run once those controls exist.
    ''' An exception partway through leaves the earlier texts updated and the later ones unchanged,
    ''' because nothing is rolled back.
    ''' </summary>
    Public Sub taal_initialiseren()

        '+++++++++++++++++++
        'Opstartscherm

        tekst_copyright = taal(4)

        hoofding = "***\" & taal(208) & My.Application.huidige_versie & "/***"


        '+++++++++++++++++++
        'Ribbonmenu

        RAMBtn_openen.Header = taal(0)
        RAMBtn_opslaan.Header = taal(1)
        RAMBtn_opslaan_als.Header = taal(2)
        lbl_titel_recentelijsten.Content = taal(3)

        lbl_copyright_ribbonmenu.Content = taal(4)


        'contextabele-tab
        RCTab_extras_oefeningen.Header = taal(5)
        RCTab_afdrukken.Header = taal(6)
        RCTab_converter.Header = taal(7)


        '+++++++++++++++++++
        'Tab bestand
        tab_Bestand.Header = taal(8)

        '-----------------
        'groep vensters
        Rbngroup_vensters.Header = taal(9)

        Btn_nieuw_venster.Label = taal(10)
        Btn_sluiten_venster.Label = taal(11)
        Btn_sluiten_alle_venster.Label = taal(12)

        '-----------------
        'groep lijsten starten
        Rbngroup_lijsten_start.Header = taal(13)
        ' Indexes 0, 1 and 2 are shared with the application-menu items above, so the open, save
        ' and save-as commands read identically in both places.
        Btn_lijst_openen_bestand.Label = taal(0)
        Btn_opslaan_actieve_lijsten.Label = taal(1)
        Btn_opslaan_als_actieve_lijsten.Label = taal(2)
        Btn_lijst_openen_toevoegen.Label = taal(14)
        btn_lijsten_sluiten.Label = taal(15)

        '+++++++++++++++++++
        'Tab lijsten
        tab_lijsten.Header = taal(13)

        '-----------------
        'groep lijsten maken
        Rbngroup_lijsten_maken.Header = taal(16)
        Btn_nieuwe_lijst.Label = taal(17)

        '-----------------
        'groep lijsten aanpassen
        Rbngroup_lijsten_aanpassen.Header = taal(18)
        Btn_lijst_aanpassen.Label = taal(19)
        ' This reuses taal(14), which also labels the open-and-add button in the file tab.
        Btn_lijst_openen_toevoegen_lijsten.Label = taal(14)
        Btn_verwisselen_kollommen.Label = taal(20)

        '-----------------
        'groep lijsten converteren
        Rbngroup_converteren.Header = taal(21)
        btn_lijsten_converteren.Label = taal(22)

        '-----------------
        'groep lijsten sluiten
        Rbngroup_sluiten.Header = taal(15)
        btn_actieve_lijst_sluiten.Label = taal(23)

        '-----------------
        'visibility hint-fout-lijsten maken
        Btn_weergeven_verbergen_hint_fouten_lijsten_maken.Content = taal(254)

        '+++++++++++++++++++
        'Tab leren
        tab_leren.Header = taal(24)

        '-----------------
        'groep oefeningen starten
        Rbngroup_starten.Header = taal(25)
        ' The button label and its group header read the same entry, and the same pattern follows
        ' for pause (26) and stop (28).
        Btn_oefening_starten_ribon_leren.Label = taal(25)

        '-----------------
        'groep oefeningen pauzeren
        Rbngroup_pauzeren.Header = taal(26)
        Btn_oefening_pauzeren_ribon_leren.Label = taal(26)
        Btn_oefening_hervatten_ribon_leren.Label = taal(27)

        '-----------------
        'groep oefeningen stoppen
        Rbngroup_stoppen.Header = taal(28)
        Btn_oefening_stoppen_ribon_leren.Label = taal(28)

        '+++++++++++++++++++
        'Tab extras-oefeningen
        tab_extras_oefeningen.Header = taal(32)
        ' The WPF Ribbon links a tab to a contextual tab group by matching this value against the
        ' group's Header. Because both come from taal(5), they stay equal after a language change;
        ' if they differed, the tab would no longer appear under that group.
        tab_extras_oefeningen.ContextualTabGroupHeader = taal(5)

        '-----------------
        'tab modus
        Tab_modus.Header = taal(33)
        ' This shares taal(32) with the tab header set just above.
        RBNCheckbox_kindermodus.Label = taal(32)


        '-----------------
        'groep kindvriendelijke - modus - stem
        RGroup_kindvriendelijke_modus_stem.Header = taal(34)
        ' Ten labels are built from one entry plus a number. For example, if taal(34) gave
        ' "Voice", these would read "Voice 1" through "Voice 10".
        RB_stem_1.Label = taal(34) & " 1"
        RB_stem_2.Label = taal(34) & " 2"
        RB_stem_3.Label = taal(34) & " 3"
        RB_stem_4.Label = taal(34) & " 4"
        RB_stem_5.Label = taal(34) & " 5"
        RB_stem_6.Label = taal(34) & " 6"
        RB_stem_7.Label = taal(34) & " 7"
        RB_stem_8.Label = taal(34) & " 8"
        RB_stem_9.Label = taal(34) & " 9"
        RB_stem_10.Label = taal(34) & " 10"

        lbl_kindvriendelijke_modus_nog_niet_geinstalleerd.Content = taal(35)


        '-----------------
        'groep downloaden
        Rbngroup_downloaden_kindvriendelijke_versie.Header = taal(36)
        Btn_downloaden_kindvriendelijke_modus.Label = taal(36)

        '-----------------
        'groep controleren stemmen
        Rbngroup_controleren_stemmen.Header = taal(37)
        Btn_controleren_stemmen_kindvriendelijke_modus.Label = taal(37)

        '-----------------
        'tab voorlezen
        tab_voorlezen.Header = taal(38)


        ' As with the modus tab, this matches the extras contextual group header, taal(5), so the
        ' read-aloud tab stays grouped with it.
        tab_voorlezen.ContextualTabGroupHeader = taal(5)


        RCheckbox_vraag.Label = taal(46)
        RCheckbox_antwoord.Label = taal(47)
        RBtn_alsstandaard_voorlezen.Label = taal(49)


        Lbl_terinfo_voorlezen.Content = taal(48)



        '+++++++++++++++++++
        'Tab afdrukken
        tab_afdrukken.Header = taal(6)
        ' The tab header and the contextual group header both come from taal(6), so the name shown
        ' on the tab matches the group it belongs to.
        tab_afdrukken.ContextualTabGroupHeader = taal(6)

        '+++++++++++++++++++
        'Tab beeld
        tab_beeld.Header = taal(39)

        '-----------------
        'Groep thema
        Rbngroup_thema.Header = taal(40)
        Cmb_thema.Label = taal(41)
        CHoxWillkeurigThema.Label = taal(42)


        '-----------------
        'Groep animaties
        Rbngroup_animaties.Header = taal(43)
        CBox_animatie.Label = taal(43)

        '-----------------
        'Groep lettertype
        Rbngroup_lettertype.Header = taal(44)
        ' The same taal(45) entry labels the reset button on the exercise settings page further
        ' down.
        RBtnstandaard_lettertype.Label = taal(45)


        ' Indexes 64 to 72 map in order to the nine theme gallery items, so adding or reordering
        ' themes has to keep this sequence aligned.
        RbnGalIt_thema_standaard.Content = taal(64)
        RbnGalIt_thema_geel.Content = taal(65)
        RbnGalIt_thema_blauw.Content = taal(66)
        RbnGalIt_thema_turkoois.Content = taal(67)
        RbnGalIt_thema_groen.Content = taal(68)
        RbnGalIt_thema_rood.Content = taal(69)
        RbnGalIt_thema_paars.Content = taal(70)
        RbnGalIt_thema_Regenboog.Content = taal(71)
        RbnGalIt_thema_Zwart.Content = taal(72)

        '+++++++++++++++++++
        'Tab help
        tab_help.Header = taal(51)

        '-----------------
        'groep updates
        Rbngroup_updates.Header = taal(52)

        Btn_updates.Label = taal(52)
        CB_automatisch_downloaden.Label = taal(53)

        '-----------------
        'groep feedback
        Rbngroup_feedback.Header = taal(54)

        Btn_feedback.Label = taal(54)
        Btn_antwoord_feedback.Label = taal(55)

        '-----------------
        'groep overige
        Rbngroup_overige.Header = taal(56)

        RBtn_Registreren.Label = taal(57)
        RBtn_over_Examorgana.Label = taal(58)


        '+++++++++++++++++++
        'Tab-taal
        Tabgroup_taal.Header = taal(61)
        Cmb_taal.Label = taal(62)
        Btn_taal_bewerken.Content = taal(63)


        '+++++++++++++++++++
        'Tab converteren
        tab_converteren.Header = taal(7)
        ' As with printing, taal(7) serves as both the tab header and the contextual group header,
        ' which keeps the converter tab attached to its group.
        tab_converteren.ContextualTabGroupHeader = taal(7)

        '-----------------
        'groep instellingen
        Rbngroup_instellingen_converteren.Header = taal(59)
        RCBox_converteren_vervangen.Label = taal(60)


        '+++++++++++++++++++
        'Opstartscherm
        Txt_welkom_opstartscherm.Text = taal(81)
        Txt_wat_wilt_u_doen_opstartscherm.Text = taal(82)
        btn_lijst_maken_opstartscherm.Content = taal(83)
        btn_lijst_herstellen_opstartscherm.Content = taal(84)
        btn_lijst_openen_opstartscherm.Content = taal(85)
        btn_controleren_op_updates_opstartscherm.Content = taal(86)
        Btn_nieuws_weergeven.Content = taal(87)
        btn_help_opstartscherm.Content = taal(88)

        '+++++++++++++++++++
        'Tabel
        lbl_titel_tabel.Text = taal(90)
        Btn_rij_toevoegen_lijsten_maken.Content = taal(91)
        Btn_rij_verwijderen_lijsten_maken.Content = taal(92)


        '+++++++++++++++++++
        'Tabel- kolom - gebruiken - lijsten - maken

        '-----------------
        'header
        DataGridCheckBoxColumn_gebruiken_lijst_maken.Header = taal(95)


        '----------------
        '2de kollom

        If Listviewmodel_lijsten.Vraag = taal(96, 0) Or Listviewmodel_lijsten.Vraag = taal(96, 1) Or _
Listviewmodel_lijsten.Vraag = taal(96, 2) Then
            ' This branch runs only when the current question name equals one of the three
            ' alternatives taal(96, 0), taal(96, 1) or taal(96, 2). Any other value is kept, and
            ' so is the label text. Or does not short-circuit, so all three are evaluated every
            ' time.
            Listviewmodel_lijsten.Vraag = taal(96)
            ' A colon is appended only for the label, not for the stored value, and the label
            ' changes only inside this branch.
            txt_vraag_lijst_maken.Text = taal(96) & ":"
        End If


        ' This uses the same rule as the question column with entry 97. An answer name that
        ' matches none of the three alternatives keeps both itself and its label unchanged.
        If Listviewmodel_lijsten.Antwoord = taal(97, 0) Or Listviewmodel_lijsten.Antwoord = taal(97, 1) Or _
Listviewmodel_lijsten.Antwoord = taal(97, 2) Then
            Listviewmodel_lijsten.Antwoord = taal(97)

            txt_antwoord_lijst_maken.Text = taal(97) & ":"
        End If

        GridViewColumn_Hint.Header = taal(98)

        GridViewColumn_Schrijffouten.Header = taal(99)

        lbl_info_sterretje_lijst_maken.Content = taal(105)
        Btn_Alle_rijen_weergeven_lijsten_maken.Content = taal(106)

        Lbl_zoeken_lijst_maken.Content = taal(104)

        ' This is called in the same pass, after the search label text is set.
        grijze_tekst_txt_zoeken_lijst_maken()


        '++++++++++++++++++++++
        'menu lijsten

        Rbngroup_zoeken_lijst.Header = taal(297)
        Rbngroup_extras_lijsten.Header = taal(298)

        '++++++++++++++++++++++
        'pagina update

        lbl_titel_pagina_updates.Text = taal(110)
        btn_controleren.Content = taal(111)
        lbl_huidige_versie_examorgana_pagina_updates.Content = taal(112)
        lbl_recenste_versie_examorgana_pagina_updates.Content = taal(113)

        ' Each voice row reuses taal(34) with its number and a colon. Entries 112 and 113 are
        ' shared by the program row and both voice rows.
        lbl_updates_stem_1.Content = taal(34) & " 1:"
        lbl_huidige_versie_stem_1_pagina_updates.Content = taal(112)
        lbl_recentste_versie_stem_1_pagina_updates.Content = taal(113)

        lbl_updates_stem_2.Content = taal(34) & " 2:"
        lbl_huidige_versie_stem_2_pagina_updates.Content = taal(112)
        lbl_recentste_versie_stem_2_pagina_updates.Content = taal(113)

        '+++++++++++++++++++++
        'feedback

        Lbl_titel_feedback.Text = taal(150)
        lbl_naam_en_voornaam_feedback.Content = taal(151) & ":"
        lbl_e_mail_feedback.Content = taal(152) & ":"
        lbl_opmerking_feedback.Content = taal(153) & ":"

        ' In VB, comparing a String with = Nothing also matches an empty string, so an empty box
        ' is filled as well. Any non-empty text, including a placeholder set by an earlier call,
        ' is left as it is.
        If txt_Opmerking_feedback.Text = Nothing Then
            txt_Opmerking_feedback.Text = taal(154)
            ' The grey brush is set only together with the placeholder text. Otherwise the box
            ' keeps whatever foreground it already has.
            txt_Opmerking_feedback.Foreground = Brushes.LightGray
        End If
        btn_verzenden_feedback.Content = taal(155)

        Lbl_antwoord_op_uw_feedback.Content = taal(156)
        lbl_waarschuwing_antwoord_feedback.Content = taal(157)
        Btn_save_feedback.Content = taal(158)

        '+++++++++++++++++++++
        'over-programma
        lbl_titel_over_examorgana.Text = taal(166)
        ' This runs in the same pass, between the title and the website link text.
        over_examorgana_aanpassen()
        lbl_hyperlink_website_over_examorgana.Text = taal(173)

        '+++++++++++++++++++++
        'registratie
        lbl_naam_registratie.Content = taal(186)
        lbl_email_registratie.Content = taal(187)
        lbl_leeftijd_registratie.Content = taal(188)
        lbl_examorgana_versie_registratie.Content = taal(189)
        lbl_naam_computer_registratie.Content = taal(190)
        lbl_besturingssysteem_registratie.Content = taal(191)
        lbl_info_ster_registratie.Content = taal(192)
        txtblock_info_ster_klik_hier.Text = taal(209)
        Btn_registreren_registreren.Content = taal(193)
        lbl_status_registratie.Content = taal(195)

        '+++++++++++++++++++++
        'instellingen oefening
        Btn_standaard_instellen_instelligen_oef.Content = taal(45)

        '++++++++++++++++++++
        'oefening starten
        lbl_titel_oef_starten.Text = taal(270)
        lbl_kies_een_oef_starten.Content = taal(271)
        lbl_eenvoudig_oef_starten.Content = taal(272)
        lbl_gemiddeld_oef_starten.Content = taal(273)
        lbl_moeilijk_oef_starten.Content = taal(274)
        Btn_Meerkeuze_oefening_starten.Text = taal(275)
        Btn_training_oefening_starten.Text = taal(276)
        Btn_invullen_oefening_starten.Text = taal(277)
        Btn_start_oefeningen_starten.Content = taal(278)
        lbl_instellingen_oef_starten.Content = taal(279)
        Expander_algemeen_oefening_starten.Header = taal(280)
        lbl_richting_oef_starten.Content = taal(281)
        ' This replaces existing items by position, so the list box must already hold at least
        ' three items. An index past the end throws an exception and stops the rest of the method.
        Listbox_Richting_oefening_starten.Items(0) = taal(282)
        Listbox_Richting_oefening_starten.Items(1) = taal(283)
        Listbox_Richting_oefening_starten.Items(2) = taal(284)
        lbl_manier_oef_starten.Content = taal(285)
        ' This has the same requirement as above, with at least two items here and in the list box
        ' of what to ask for.
        Listbox_manier_oefening_starten.Items(0) = taal(286)
        Listbox_manier_oefening_starten.Items(1) = taal(287)
        lbl_wat_oef_starten.Content = taal(288)
        Listbox_wat_opvragen_oefening_starten.Items(0) = taal(289)
        Listbox_wat_opvragen_oefening_starten.Items(1) = taal(290)
        lbl_aantal_oef_starten.Content = taal(291)
        Chbox_fouten_herhalen_oefening_starten.Content = taal(292)
        ' The expander headers reuse entries 276, 275 and 277 from the three exercise-type
        ' buttons, so each expander is titled the same as its button.
        Expander_Training_oefening_starten.Header = taal(276)
        lbl_geen_extra_in_oef_starten.Content = taal(293)
        Expander_Meerkeuze_oefening_starten.Header = taal(275)
        lbl_aantal_keuzes_oef_starten.Content = taal(294)
        Expander_invullen_oefening_starten.Header = taal(277)
        Chbox_spelfouten_herhalen_oefening_starten.Content = taal(295)
        Txtblock_homepagina_weergeven.Text = taal(296)

        '+++++++++++++++++++++
        'registrie
        lbl_titel_registrie.Text = taal(180)
        ' Five entries are joined with four CR LF separators and no trailing one. If no entry
        ' contains a line break itself, the welcome text shows as exactly five lines.
        lbl_welkom_regisstrie_content.Text = taal(181) & vbCrLf & taal(182) & vbCrLf & taal(183) & vbCrLf & taal(184) & vbCrLf & taal(185)


    End Sub


End Class
