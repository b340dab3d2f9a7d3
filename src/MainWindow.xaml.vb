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


End Class
