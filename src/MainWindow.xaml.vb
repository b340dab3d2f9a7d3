Imports System.ComponentModel
Imports System.Windows.Threading

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

#Region "Classes"

    'Taal
    Public _Mijn_taal As String


    'opstarten

    'Geopende lijsten

    ''' <summary>
    ''' The current page is identified by a string, so every check against it must use exactly
    ''' the same spelling. A misspelled page name still compiles and simply never matches.
    ''' </summary>
    Public welke_pagina_nu As String

    'Oefeningen starten
    'de aftellen tijdens een oefening aftellen

    ''' <summary>
    ''' Array fields stay Nothing until assigned, so indexing one before it is filled throws
    ''' NullReferenceException. Indices start at 0.
    ''' </summary>
    Private RBtn_leren_meerkeuze As System.Windows.Controls.RadioButton()
    Private Btn_instellingen As System.Windows.Controls.Button()
    ''' <summary>
    ''' An array of the nine choice buttons holds at most nine entries, indexed 0 to 8.
    ''' </summary>
    Private Rbtn_keuze_oef_meerkeuze As System.Windows.Controls.RadioButton()

    'stem kindvriendelijke modus
    Public RBtn_keuze_stem_kindversie As Microsoft.Windows.Controls.Ribbon.RibbonRadioButton()
    'vloeden updates functies stem_1
    Private lbl_updates_stem_i As System.Windows.Controls.Label()
    ''' <summary>
    ''' These per-voice arrays run alongside the ten per-voice update rows, Grid_updates_stem_1
    ''' to Grid_updates_stem_10. One index must mean the same voice in every array, or a version
    ''' or status lands on the wrong row.
    ''' </summary>
    Private grid_updates_stem_i As System.Windows.Controls.Grid()
    Private lbl_nieuwste_versie_stem_i As System.Windows.Controls.Label()
    Private lbl_huidige_versie_stem_i As System.Windows.Controls.Label()
    Private lbl_status_download_stem_i As System.Windows.Controls.Label()
    Private btn_download_stem_i As System.Windows.Controls.Button()
    'van ribbon toevoegen onderdelen
    '-1-afsluiten_van_buitenaf
    ''' <summary>
    ''' DispatcherTimer raises Tick on the UI thread, so handlers may update controls directly,
    ''' but a long handler freezes the window. A timer keeps ticking until Stop is called or
    ''' IsEnabled is set to False, even after its page is hidden.
    ''' </summary>
    Private Timer_oef As DispatcherTimer
    Private Timer_programma As DispatcherTimer
    '---algemene variabelen---
    Private lijsten_met_komma As String
    Private locatie_ As String
    Private wat As String
    Private tijd_recetten_status As Integer
    Private oefeningen_voorlopig As Integer

    'download kindvriendelijk modus (automatisch)
    Private plaats_opgeslagen_download_installer As String

    '-1controleren op updates van Examorgana
    '----algemeen
    'Informatie over de laatste version
    'nieuwste versie downloaden van examorgana
    Private controleren_op_updates_nummer As String

    'extra informatie over de nieuwste versie van Examorgana
    Private extra_info As String

    '----downloaden
    Private downloaden_nummer As String

    'controleren op updates van uitbreidingen

    '----algemene variabelen----
    Private welke_stem_update_downloaden As Integer

    'downloaden 
    '----algemene variabelen----


    'feedback verzenden
    Private antwoord_bgw_feedback As String

    ''' <summary>
    ''' DoWork cannot read the feedback controls. The name, address, remark and time a worker
    ''' sends therefore have to be copied into fields like these on the UI thread before
    ''' RunWorkerAsync is called.
    ''' </summary>
    Private naam As String
    Private email As String
    Private opmerking As String
    Private tijd As String

    'feedback antwoord

    'gegevens_kindvriendelijke_versies(0,i):installer gedownload(0,i)
    'gegevens_kindvriendelijke_versies(1,i):instalaler geinstalleerd(1,i)
    'gegevens_kindvriendelijke_versies(2,i):Stemmen geinstalleerd( vanaf versie examorgana 3.3.0.0)

    Public startlocatie_kindvriendelijke_modus As String  'onder locatie wachten we tot examorgana is afgesloten.

    'startscherm www
    'kindvrieldelijke versie: kunnen ze worden weergegeven.
    'feedback

    'Converteren
    '-- bgw_converteren

    'oefening nu starten:
    Private oef_nu_richting As String
    Private oef_nu_steekproef As Integer
    ''' <summary>
    ''' This option is stored as a String, while the start page offers it as a check box. Every
    ''' reader must compare against exactly the text the writer stored.
    ''' </summary>
    Private oef_nu_fouten_herhalen As String
    Private oef_nu_spelfouten As String
    ''' <summary>
    ''' The multiple-choice page has only nine choice buttons, Rbtn_keuze1 to Rbtn_keuze9, so a
    ''' count above 9 has no control to show the extra choices. With 4 choices, buttons 5 to 9
    ''' stay unused.
    ''' </summary>
    Private oef_nu_aantal_keuzes As Integer
    Private oef_nu_manier As Integer

#Region "registreren"
    '-- bgw_registreren
    Private document_inhoud_registratie1 As String
    Private naam_registratie As String
    Private document_inhoud_registratie As String

#End Region
#End Region
#Region "Oefeningen maken"
    ''' <summary>
    ''' met deze verander je welke rijen in lijsten makenzijnweergegeven.
    ''' </summary>
    Private zoeken_bgw_txt_zoeken_lijst_maken As String
    '--bgw_zoeken_lijsten_maken
#End Region

#Region "Controls"
    Friend WithEvents txt_vraag_lijst_maken As System.Windows.Controls.TextBox
    Friend WithEvents txt_antwoord_lijst_maken As System.Windows.Controls.TextBox
    Friend WithEvents txt_ant_oef_invul As System.Windows.Controls.TextBox
    Friend WithEvents Scrl_hint_invul As System.Windows.Controls.ScrollViewer
    Friend WithEvents lbl_hint_invul As System.Windows.Controls.Label
    Friend WithEvents stpnl_knoppen_oef_invul As System.Windows.Controls.StackPanel
    Friend WithEvents btn_controleren_invul As System.Windows.Controls.Button
    Friend WithEvents btn_hint_invul As System.Windows.Controls.Button
    Friend WithEvents btn_iwht_invul As System.Windows.Controls.Button
    Friend WithEvents lb_al_invul As System.Windows.Controls.Label
    Friend WithEvents lbl_nog_invul As System.Windows.Controls.Label
    Friend WithEvents lbl_goed_invul As System.Windows.Controls.Label
    Friend WithEvents lbl_fout_invul As System.Windows.Controls.Label
    Friend WithEvents lbl_status_invul As System.Windows.Controls.Label
    Friend WithEvents Grid_juist_invul As System.Windows.Controls.Grid
    Friend WithEvents Scrl_juist_invul As System.Windows.Controls.ScrollViewer
    Friend WithEvents Grid_juist_fout_vul_in_invul As System.Windows.Controls.Grid
    Friend WithEvents lbl_juist_fout_vul_in_invul As System.Windows.Controls.Label
    Friend WithEvents Grid_fout_invul As System.Windows.Controls.Grid
    Friend WithEvents lbl_fout_ingevoerde_invul As System.Windows.Controls.Label
    Friend WithEvents lbl_fout_juiste_invul As System.Windows.Controls.Label
    Friend WithEvents Pagina_leren_training As System.Windows.Controls.Grid
    Friend WithEvents Lbl_titel_oef_training As System.Windows.Controls.TextBlock
    Friend WithEvents stpnl_oefeningen_training As System.Windows.Controls.StackPanel
    Friend WithEvents lbl_inhoud_vraag_training As System.Windows.Controls.Label
    Friend WithEvents lbl_vrg_oef_training As System.Windows.Controls.Label
    Friend WithEvents lbl_inhoud_antwoord_training As System.Windows.Controls.Label
    Friend WithEvents lbl_ant_oef_training As System.Windows.Controls.Label
    Friend WithEvents Scrl_hint_training As System.Windows.Controls.ScrollViewer
    Friend WithEvents lbl_hint_training As System.Windows.Controls.Label
    Friend WithEvents stpnl_knoppen_oef_training As System.Windows.Controls.StackPanel
    Friend WithEvents stpnl_knoppen_juist_fout_training As System.Windows.Controls.StackPanel
    Friend WithEvents btn_juist_training As System.Windows.Controls.Button
    Friend WithEvents btn_fout_training As System.Windows.Controls.Button
    Friend WithEvents stpnl_knop_controleren_training As System.Windows.Controls.StackPanel
    Friend WithEvents btn_controleren_training As System.Windows.Controls.Button
    Friend WithEvents btn_hint_training As System.Windows.Controls.Button
    Friend WithEvents btn_iwht_training As System.Windows.Controls.Button
    Friend WithEvents lbl_al_training As System.Windows.Controls.Label
    Friend WithEvents lbl_nog_training As System.Windows.Controls.Label
    Friend WithEvents lbl_goed_training As System.Windows.Controls.Label
    Friend WithEvents lbl_fout_training As System.Windows.Controls.Label
    Friend WithEvents lbl_status_training As System.Windows.Controls.Label
    Friend WithEvents Grid_juist_training As System.Windows.Controls.Grid
    Friend WithEvents Scrl_juist_training As System.Windows.Controls.ScrollViewer
    Friend WithEvents Grid_info_training As System.Windows.Controls.Grid
    Friend WithEvents lbl_info_training As System.Windows.Controls.Label
    Friend WithEvents Pagina_leren_meerkeuze As System.Windows.Controls.Grid
    Friend WithEvents Lbl_titel_oef_meerkeuze As System.Windows.Controls.TextBlock
    Friend WithEvents stpnl_oefeningen_meerkeuze As System.Windows.Controls.StackPanel
    Friend WithEvents lbl_inhoud_vraag_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents lbl_vrg_oef_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents lbl_inhoud_antwoord_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents Rbtn_keuze1_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents Rbtn_keuze2_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents Rbtn_keuze3_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents Rbtn_keuze4_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents Rbtn_keuze5_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents Rbtn_keuze6_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents Rbtn_keuze7_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents Rbtn_keuze8_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents Rbtn_keuze9_oef_meerkeuze As System.Windows.Controls.RadioButton
    Friend WithEvents stpnl_knoppen_oef_meerkeuze As System.Windows.Controls.StackPanel
    Friend WithEvents btn_hint_meerkeuze As System.Windows.Controls.Button
    Friend WithEvents btn_ik_weet_het_niet_meerkeuze As System.Windows.Controls.Button
    Friend WithEvents lb_al_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents lbl_nog_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents lbl_goed_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents lbl_fout_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents lbl_status_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents Grid_juist_meerkeuze As System.Windows.Controls.Grid
    Friend WithEvents Scrl_juist_meerkeuze As System.Windows.Controls.ScrollViewer
    Friend WithEvents Grid_juist_fout_vul_in_meerkeuze As System.Windows.Controls.Grid
    Friend WithEvents lbl_juist_fout_vul_in_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents Grid_fout_meerkeuze As System.Windows.Controls.Grid
    Friend WithEvents lbl_fout_ingevoerde_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents lbl_fout_juiste_meerkeuze As System.Windows.Controls.Label
    Friend WithEvents Pagina_Resultaten As System.Windows.Controls.Grid
    Friend WithEvents lbl_titel_resultaat As System.Windows.Controls.TextBlock
    Friend WithEvents lbl_subtitel_resultaat As System.Windows.Controls.Label
    Friend WithEvents lbl_info_oef_resultaat As System.Windows.Controls.Label
    Friend WithEvents lbl_punten_resultaat As System.Windows.Controls.Label
    Friend WithEvents lbl_fouten_resultaat As System.Windows.Controls.Label
    Friend WithEvents lbl_alle_fouten_resultaat As System.Windows.Controls.Label
    Friend WithEvents Btn_alle_fouten_opslaan_resultaat As System.Windows.Controls.Button
    Friend WithEvents Listview_alle_fouten_resultaat As System.Windows.Controls.ListView
    Friend WithEvents Cbox_aantal_fouten_resultaat As System.Windows.Controls.ComboBox
    Friend WithEvents lbl_bepaalde_fouten_resultaat As System.Windows.Controls.Label
    Friend WithEvents Btn_bepaalde_fouten_opslaan_resultaat As System.Windows.Controls.Button
    Friend WithEvents Listview_bepaalde_fouten_resultaat As System.Windows.Controls.ListView
    Friend WithEvents Pagina_procenten As System.Windows.Controls.Grid
    ''' <summary>
    ''' Value is clamped between Minimum and Maximum, which default to 0 and 100. A percentage
    ''' such as 37.5 shows directly, while a raw count above 100 just shows a full bar.
    ''' </summary>
    Friend WithEvents PB_percentage As System.Windows.Controls.ProgressBar
    Friend WithEvents Lbl_Persentage_oefeningen As System.Windows.Controls.Label
    Friend WithEvents lbl_tijd_oefeningen As System.Windows.Controls.Label
    Friend WithEvents Pagina_oefeningen_starten As System.Windows.Controls.Grid
    Friend WithEvents lbl_titel_oef_starten As System.Windows.Controls.TextBlock
    Friend WithEvents lbl_kies_een_oef_starten As System.Windows.Controls.Label
    Friend WithEvents lbl_eenvoudig_oef_starten As System.Windows.Controls.Label
    ''' <summary>
    ''' A TextBlock has no Click event, so this start choice has to react through mouse events
    ''' such as MouseLeftButtonUp. By default it is not focusable, so the keyboard cannot
    ''' activate it.
    ''' </summary>
    Friend WithEvents Btn_Meerkeuze_oefening_starten As System.Windows.Controls.TextBlock
    Friend WithEvents lbl_gemiddeld_oef_starten As System.Windows.Controls.Label
    Friend WithEvents Btn_training_oefening_starten As System.Windows.Controls.TextBlock
    Friend WithEvents lbl_moeilijk_oef_starten As System.Windows.Controls.Label
    Friend WithEvents Btn_invullen_oefening_starten As System.Windows.Controls.TextBlock
    Friend WithEvents Btn_start_oefeningen_starten As System.Windows.Controls.Button
    Friend WithEvents lbl_instellingen_oef_starten As System.Windows.Controls.Label
    Friend WithEvents Expander_algemeen_oefening_starten As System.Windows.Controls.Expander
    Friend WithEvents lbl_richting_oef_starten As System.Windows.Controls.Label
    ''' <summary>
    ''' Despite the Listbox name, this is a ComboBox. SelectedIndex is -1 while nothing is
    ''' chosen, so code reading it as an index needs a selection first.
    ''' </summary>
    Friend WithEvents Listbox_Richting_oefening_starten As System.Windows.Controls.ComboBox
    Friend WithEvents lbl_manier_oef_starten As System.Windows.Controls.Label
    Friend WithEvents Listbox_manier_oefening_starten As System.Windows.Controls.ComboBox
    Friend WithEvents lbl_wat_oef_starten As System.Windows.Controls.Label
    Friend WithEvents Listbox_wat_opvragen_oefening_starten As System.Windows.Controls.ComboBox
    Friend WithEvents Expander_aantalsteekproeven As System.Windows.Controls.Expander
    Friend WithEvents lbl_aantal_oef_starten As System.Windows.Controls.Label
    ''' <summary>
    ''' This is free text. Converting it to an Integer such as oef_nu_steekproef fails on empty
    ''' or non-numeric input unless checked first; Integer.TryParse returns False for "" and for
    ''' "12a".
    ''' </summary>
    Friend WithEvents Txt_aantal_steekproef_oefening_starten As System.Windows.Controls.TextBox
    ''' <summary>
    ''' IsChecked is Nullable(Of Boolean). Test it with IsChecked = True or GetValueOrDefault,
    ''' since a three-state check box can hold Nothing.
    ''' </summary>
    Friend WithEvents Chbox_fouten_herhalen_oefening_starten As System.Windows.Controls.CheckBox
    Friend WithEvents Expander_Training_oefening_starten As System.Windows.Controls.Expander
    Friend WithEvents lbl_geen_extra_in_oef_starten As System.Windows.Controls.Label
    Friend WithEvents Expander_Meerkeuze_oefening_starten As System.Windows.Controls.Expander
    Friend WithEvents lbl_aantal_keuzes_oef_starten As System.Windows.Controls.Label
    Friend WithEvents Combobox_keuzes_meerkeuze_oefening_starten As System.Windows.Controls.ComboBox
    Friend WithEvents Expander_invullen_oefening_starten As System.Windows.Controls.Expander
    Friend WithEvents Chbox_spelfouten_herhalen_oefening_starten As System.Windows.Controls.CheckBox
    Friend WithEvents Btn_standaard_instellen_instelligen_oef As System.Windows.Controls.Button
    Friend WithEvents Pagina_updates As System.Windows.Controls.Grid
    Friend WithEvents lbl_titel_pagina_updates As System.Windows.Controls.TextBlock
    Friend WithEvents btn_controleren As System.Windows.Controls.Button
    Friend WithEvents lbl_bondig_Update_examorgana As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_examorgana_pagina_updates As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_examorgana As System.Windows.Controls.Label
    Friend WithEvents lbl_recenste_versie_examorgana_pagina_updates As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_examorgana As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_examorgana As System.Windows.Controls.Label
    Friend WithEvents btn_download_examorgana As System.Windows.Controls.Button
    ''' <summary>
    ''' A worker can move this bar only through ReportProgress, which requires
    ''' WorkerReportsProgress to be True. ProgressChanged then runs on the UI thread.
    ''' </summary>
    Friend WithEvents prgbar_installeren_examorgana As System.Windows.Controls.ProgressBar
    Friend WithEvents lbl_bondig_update_uitbreidingen As System.Windows.Controls.Label
    Friend WithEvents Grid_updates_stem_1 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_1 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_1_pagina_updates As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_1 As System.Windows.Controls.Label
    Friend WithEvents lbl_recentste_versie_stem_1_pagina_updates As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_1 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_1 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_1 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_2 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_2 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_2_pagina_updates As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_2 As System.Windows.Controls.Label
    Friend WithEvents lbl_recentste_versie_stem_2_pagina_updates As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_2 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_2 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_2 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_3 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_3 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_3_pagina_updates As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_3 As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_3 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_3 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_3 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_4 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_4 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_4_pagina_updates As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_4 As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_4 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_4 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_4 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_5 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_5 As System.Windows.Controls.Label
    ''' <summary>
    ''' From voice 5 on, no caption labels ending in _pagina_updates exist, and voices 3 and 4
    ''' already lack the newest-version caption. A loop over all ten voices must not expect
    ''' them.
    ''' </summary>
    Friend WithEvents lbl_huidige_versie_stem_5 As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_5 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_5 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_5 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_6 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_6 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_6 As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_6 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_6 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_6 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_7 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_7 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_7 As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_7 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_7 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_7 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_8 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_8 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_8 As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_8 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_8 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_8 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_9 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_9 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_9 As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_9 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_9 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_9 As System.Windows.Controls.Button
    Friend WithEvents Grid_updates_stem_10 As System.Windows.Controls.Grid
    Friend WithEvents lbl_updates_stem_10 As System.Windows.Controls.Label
    Friend WithEvents lbl_huidige_versie_stem_10 As System.Windows.Controls.Label
    Friend WithEvents lbl_nieuwste_versie_stem_10 As System.Windows.Controls.Label
    Friend WithEvents lbl_status_download_stem_10 As System.Windows.Controls.Label
    Friend WithEvents btn_download_stem_10 As System.Windows.Controls.Button
    Friend WithEvents prgbar_installeren_uitbreidingen As System.Windows.Controls.ProgressBar
    Friend WithEvents Pagina_feedback As System.Windows.Controls.Grid
    Friend WithEvents Lbl_titel_feedback As System.Windows.Controls.TextBlock
    Friend WithEvents lbl_naam_en_voornaam_feedback As System.Windows.Controls.Label
    ''' <summary>
    ''' Declared as a Label, so the user cannot type into it. Its Content is Object and needs
    ''' converting before it is used as text.
    ''' </summary>
    Friend WithEvents txt_naam_feedback As System.Windows.Controls.Label
    Friend WithEvents lbl_e_mail_feedback As System.Windows.Controls.Label
    Friend WithEvents txt_Email_feedback As System.Windows.Controls.Label
    Friend WithEvents lbl_opmerking_feedback As System.Windows.Controls.Label
    Friend WithEvents txt_Opmerking_feedback As System.Windows.Controls.TextBox
    Friend WithEvents btn_verzenden_feedback As System.Windows.Controls.Button
    Friend WithEvents Grid_feedback_antwoord As System.Windows.Controls.Grid
    Friend WithEvents Lbl_antwoord_op_uw_feedback As System.Windows.Controls.Label
    ''' <summary>
    ''' The WPF WebBrowser hosts a native window. It always draws on top of WPF content in its
    ''' area and ignores opacity, clipping and render transforms, so nothing can be layered over
    ''' it.
    ''' </summary>
    Friend WithEvents Webbrowser_feedback_antwoord As System.Windows.Controls.WebBrowser
    Friend WithEvents lbl_waarschuwing_antwoord_feedback As System.Windows.Controls.Label
    Friend WithEvents Btn_save_feedback As System.Windows.Controls.Button
    Friend WithEvents Pagina_converter As System.Windows.Controls.Grid
    Friend WithEvents Lbl_converter As System.Windows.Controls.TextBlock
    Friend WithEvents Btn_Verwijderen_converter As System.Windows.Controls.Button
    Friend WithEvents Btn_nieuw_bestand_converter As System.Windows.Controls.Button
    Friend WithEvents Listview_converteren As System.Windows.Controls.DataGrid
    Friend WithEvents Btn_converter_converteren As System.Windows.Controls.Button
    Friend WithEvents Pagina_over_examorgana As System.Windows.Controls.Grid
    Friend WithEvents lbl_titel_over_examorgana As System.Windows.Controls.TextBlock
    Friend WithEvents flowdocument_about_examorgana As System.Windows.Documents.FlowDocument
    Friend WithEvents lbl_hyperlink_website_over_examorgana As System.Windows.Controls.TextBlock
    Friend WithEvents Pagina_registratie As System.Windows.Controls.Grid
    Friend WithEvents lbl_titel_registrie As System.Windows.Controls.TextBlock
    Friend WithEvents lbl_welkom_regisstrie As System.Windows.Controls.Label
    Friend WithEvents lbl_welkom_regisstrie_content As System.Windows.Controls.TextBlock
    Friend WithEvents lbl_naam_registratie As System.Windows.Controls.Label
    Friend WithEvents txt_naam_registratie As System.Windows.Controls.TextBox
    Friend WithEvents lbl_email_registratie As System.Windows.Controls.Label
    Friend WithEvents txt_email_registratie As System.Windows.Controls.TextBox
    Friend WithEvents lbl_leeftijd_registratie As System.Windows.Controls.Label
    Friend WithEvents txt_leeftijd_registratie As System.Windows.Controls.TextBox
    Friend WithEvents lbl_examorgana_versie_registratie As System.Windows.Controls.Label
    Friend WithEvents txt_examorgana_versie_registratie As System.Windows.Controls.TextBox
    Friend WithEvents lbl_naam_computer_registratie As System.Windows.Controls.Label
    Friend WithEvents txt_computer_naam_registratie As System.Windows.Controls.TextBox
    Friend WithEvents lbl_besturingssysteem_registratie As System.Windows.Controls.Label
    Friend WithEvents txt_besturingssysteem_registratie As System.Windows.Controls.TextBox
    Friend WithEvents lbl_info_ster_registratie As System.Windows.Controls.Label
    Friend WithEvents txtblock_info_ster_klik_hier As System.Windows.Controls.TextBlock
    Friend WithEvents Btn_registreren_registreren As System.Windows.Controls.Button
    Friend WithEvents lbl_status_registratie As System.Windows.Controls.Label
#End Region

End Class
