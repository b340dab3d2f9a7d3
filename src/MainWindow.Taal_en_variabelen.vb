' Loads an encoded language pack into a shared text table and serves interface strings from it in
' the chosen language, and declares the window's shared fields for exercises, downloads, feedback,
' extensions, conversion and registration. taalpakketten_laden must run before taal or Mijn_taal
' are used. It decodes the pack file, splits it into lines and columns, and appends one record per
' line to gegevens_talen, so a text's number is its line position. taal picks a column from the
' setting or from an explicit index, and falls back to other languages when the chosen one holds
' only a space. beveiligen supplies the per-character offset used during decoding.
Imports System.IO.Packaging
Imports System.Windows.Threading
Imports System.ComponentModel
Imports System.Windows.Media.Animation
Imports System.Windows.Interop
Imports System.Windows.Controls
Imports System.Xml.Serialization.XmlSerializer
Imports System.IO.File
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.Windows.Controls.Ribbon

Partial Public Class MainWindow
    Inherits RibbonWindow

    ''' <summary>
    ''' Shared text table: taalpakketten_laden appends to it and taal reads from it by position, so
    ''' index n is the n-th line, counted from zero, of the decoded pack.
    ''' </summary>
    Public gegevens_talen As New Listsviewmodel_woorden

    ''' <summary>
    ''' Returns the offset added to the character at position nummer during decoding. Above 1000 it
    ''' is 0 when nummer divides by 3 and 1 otherwise, so 1002 gives 0 and 1001 gives 1. At 1000 and
    ''' below it is the rounded sum of cos(nummer+1) and sin(nummer+3): 0 gives
    ''' round(0.540+0.141)=1, and 1 gives round(-0.416-0.757)=-1.
    ''' </summary>
    Function beveiligen(ByVal nummer As Integer) '------------------Taalversleuteling☺
        If nummer > 1000 Then
            Dim rest_3 As Integer
            Math.DivRem(nummer, 3, rest_3)
            If rest_3 = 0 Then
                Return 0
            Else
                Return 1
            End If
        ElseIf nummer > 2000 Then
            Dim rest_2 As Integer
            Math.DivRem(nummer, 2, rest_2)
            If rest_2 = 0 Then
                Return 0
            Else
                Return 1
            End If
        ElseIf nummer > 3000 Then
            Dim rest As Integer
            Math.DivRem(nummer, 4, rest)
            If rest = 0 Then
                Return 0
            Else
                Return 1
            End If
        End If
        ' The result can be negative, so a decoded character may land one below its stored hex
        ' value.
        Return Math.Round(Math.Cos(nummer + 1) + Math.Sin(nummer + 3))
    End Function

    Public Property Mijn_taal As String
        Get
            ' The stored string is converted to an integer and used as a text number, so the
            ' getter returns that text in the active language rather than the stored value itself.
            Return CStr(taal(CInt(_Mijn_taal)))
        End Get
        Set(ByVal value As String)
            _Mijn_taal = value
        End Set
    End Property

    Public Sub taalpakketten_laden() '------------------Taalversleuteling☺
        ' Read with the system's default ANSI encoding; the content is a run of two-character hex
        ' values.
        Dim bron As String = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath + "\talen.exa_taalpakket", System.Text.Encoding.Default) 'Maakt een bron-tekst-bestand aan met de inhoud van het versleutelde bestand.
        Dim geconverteerd As Integer
        Dim tekst1 As String = "" 'De representsie van het bestand voor de windows-legacy-7-bit-conversie

        Dim i As Integer = -1
        ' Consumes the source two characters at a time, and i counts pairs from zero so beveiligen
        ' receives each pair's position. For example, "41" at position 0 becomes 65 plus 1, giving
        ' Chr(66).
        While Len(bron) > 0
            i = i + 1
            Dim maakketting = bron.Substring(0, 2) 'Maak de uit 2 tekens bestaande hex-tekenketting
            bron = bron.Substring(2) 'verwijder de eerste 2 tekens uit de bron-string
            ' If the conversion throws, geconverteerd keeps the previous pair's value, and that
            ' character is appended again.
            Try
                geconverteerd = Val("&H" & maakketting) + beveiligen(i) 'Converteer de hex-tekenketting naar een integer
            Catch ex As Exception
            End Try
            tekst1 = tekst1 & Chr(geconverteerd)
        End While
        'tekst1 is een representatie van het bestand in de 7-bit-legacy-windows-conversie
        Dim enter_vervangen As String = Strings.Replace(tekst1, "\ENTER/", Chr(13) & Chr(10), 1, -1, CompareMethod.Binary)

        ' After the "\ENTER/" markers become CRLF, each line becomes one text record. An empty
        ' line still adds a record whose language fields are all a single space, which keeps later
        ' text numbers aligned with line positions.
        Dim pak_verdeling As String() = Split(enter_vervangen, Chr(13) & Chr(10))

        For Each taal_verzameling_verdeling As String In pak_verdeling
            ' Columns are separated by "$$$". At most eight are read, and any beyond the eighth
            ' are ignored.
            Dim onderpakket As String() = Split(taal_verzameling_verdeling, "$$$")
            Dim extra_taal_4 As String = " ", extra_taal_3 As String = " ", extra_taal_2 As String = " ", extra_taal_1 As String = " ", Engels As String = " ", Duits As String = " ", Frans As String = " ", Nederlands As String = " "
            Try
                Try
                    ' When a line has fewer columns, the missing indexes throw and are swallowed,
                    ' and those variables keep the lone space that marks a text as untranslated.
                    Nederlands = onderpakket(0)
                Catch ex As Exception
                End Try
                Try
                    Frans = onderpakket(1)
                Catch ex As Exception
                End Try
                Try
                    Engels = onderpakket(2)
                Catch ex As Exception
                End Try
                Try
                    Duits = onderpakket(3)
                Catch ex As Exception
                End Try
                Try
                    extra_taal_1 = onderpakket(4)
                Catch ex As Exception
                End Try
                Try
                    extra_taal_2 = onderpakket(5)
                Catch ex As Exception
                End Try
                Try
                    extra_taal_3 = onderpakket(6)
                Catch ex As Exception
                End Try
                Try
                    extra_taal_4 = onderpakket(7)
                Catch ex As Exception
                End Try

                ' The columns are shifted by one: the first column becomes Opmerking, the second
                ' Nederlands, the third Frans and so on. The file's language columns therefore
                ' start at its second column, and the eighth column fills Extra_taal_3.
                gegevens_talen.tekstCollectie.Add(New tekst With {.Opmerking = Nederlands, .Nederlands = Frans, .Frans = Engels, .Engels = Duits, .Duits = extra_taal_1, .Extra_taal_1 = extra_taal_2, .Extra_taal_2 = extra_taal_3, .Extra_taal_3 = extra_taal_4})
            Catch ex As Exception
            End Try
        Next 'pak_verdeling
    End Sub

    ''' <summary>
    ''' Returns text number nummer in language taal_, or in My.Settings.Taal when taal_ is -1.
    ''' Indexes 0 to 6 select Nederlands, Frans, Engels, Duits and the three extra columns; any
    ''' other index leaves the result an empty string.
    ''' </summary>
    Function taal(ByVal nummer As Integer, Optional ByVal taal_ As Integer = -1) 'De gegevens omtrent taal worden in de programmagegevens opgeslagen
        'taal_ is de taal die gevraagd wordt, als taal_ niet gekozen is, dan neemt het programma de actieve taal
        Dim terugbezorgtaal = ""  'In deze variabele neemt het programma de gevraagde tekst op, deze wordt teruggegeven aan de vraagsteller
        Dim t As Integer 'Deze integer is de taal die uiteindelijk wordt gekozen
        If taal_ = -1 Then 'Het programma onderzoekt welke taal er gekozen is, met welke taal het programma moet werken
            t = My.Settings.Taal 'ze staan er niet op, zodat het programma weet dat het de programmataal moet volgen
        Else
            t = taal_ 'de taal die opgevraagd wordt, staat in deze integer, en wordt naar 't geconverteerd, zodat die pagina gebruikt zal worden
        End If
        Try

            Select Case t 'Selecteerd de taal die gekozen werd in de instellingen of werd opgevraagd
                Case 0
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Nederlands
                Case 1
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Frans
                Case 2
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Engels
                Case 3
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Duits
                Case 4
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Extra_taal_1
                Case 5
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Extra_taal_2
                Case 6
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Extra_taal_3
            End Select

            ' A lone space means untranslated. The text then falls back to Nederlands, then Frans,
            ' then Engels, and the error text is returned only when all three are a space.
            ' Example: with Duits " ", Nederlands " " and Frans "Bonjour", the result is
            ' "Bonjour".
            If terugbezorgtaal = " " Then 'Ter beveiliging is elke tekst ingevuld met een spatie, deze verwijdert het programma
                If gegevens_talen.tekstCollectie(nummer).Nederlands = " " And gegevens_talen.tekstCollectie(nummer).Frans = " " And gegevens_talen.tekstCollectie(nummer).Engels = " " Then 'En welke officiële taal het programma ook gebruikt, er wordt niets gevonden
                    terugbezorgtaal = "Taal/Language Error: " & nummer
                ElseIf Not gegevens_talen.tekstCollectie(nummer).Nederlands = " " Then
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Nederlands
                ElseIf Not gegevens_talen.tekstCollectie(nummer).Frans = " " Then
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Frans
                Else
                    terugbezorgtaal = gegevens_talen.tekstCollectie(nummer).Engels
                End If
            End If

            Return terugbezorgtaal 'Dan wordt de gevonden tekst teruggegeven
        Catch ex As Exception
            ' Reached when nummer is outside the table, for instance before the pack is loaded, so
            ' callers get a visible message with the number instead of an exception.
            terugbezorgtaal = "Taal/Language/Langue Fout/Error/Erreur: " & nummer
            Return terugbezorgtaal
        End Try
    End Function

#Region "variabelen"
    Public tekst_copyright As String = "©2010-2011 XY & QZ , alle rechten voorbehouden"

    '------------------------Opstarten
    Private Listviewmodel_lijsten As New Listviewmodel_lijsten
    Private class_verzameling_recente_lijsten As New Class_Verzameling_recente_lijsten
    ''' <summary>
    ''' Header string built once from the running version when the window is created.
    ''' </summary>
    Public hoofding As String = "***\Examorgana-lijst, ©2010-2013 QZ & XY, Gemaakt in versie " & My.Application.huidige_versie & "/***"
    ''' <summary>
    ''' Supports cancellation, so a running status job can be stopped through CancelAsync.
    ''' </summary>
    Private WithEvents bgw_status_recetten As New BackgroundWorker With {.WorkerSupportsCancellation = True}
    ''' <summary>
    ''' VB array sizes are upper bounds, so this holds 3 by 11 entries; the same applies to the
    ''' other arrays below.
    ''' </summary>
    Public Gegevens_geopende_lijsten(2, 10) As String
    Private extras_oefeningen(5) As Boolean
    Private Timer_oefeningen As New Threading.DispatcherTimer
    Private tijd_oefeningen As Integer = 0
    Public afsluiten_van_buitenaf As Boolean = False
    Private WithEvents bgw_lijsten_opslaan As New BackgroundWorker
    Public gegevens_oef_actief(2, 5) As Object
    Private random_ As New Random
    Public punten_oefeningen(7) As Double
    Private automatisch_downloaden As Boolean = True
    Private gedownload(10) As Boolean
    Private WithEvents bgw_controleren_updates As New BackgroundWorker

    '------------------------Downloaden nieuwe versie
    Public plaats_opslaan_tijdelijke_bestanden As String = My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13"
    ''' <summary>
    ''' Instance field initializers run in declaration order. This path and the following ones can
    ''' use plaats_opslaan_tijdelijke_bestanden only because it is declared above them.
    ''' </summary>
    Private plaats_opslaan_info_examorgana As String = plaats_opslaan_tijdelijke_bestanden + "/nieuws_examorgana.txt"
    Private plaats_downloaden_current_version_examorgana As String = "http://updates.example/Examorgana/Update examorgana 13.txt"
    Private plaats_opslaan_current_version_examorgana As String = plaats_opslaan_tijdelijke_bestanden + "/Update examorgana 13.txt"
    Private plaats_downloaden_extra_info_examorgana As String = "http://updates.example/Examorgana/info_examorgana_13.txt"
    Private plaats_opslaan_extra_info_examorgana As String = plaats_opslaan_tijdelijke_bestanden + "/nieuwste_versie_info.txt"
    Private plaats_opslaan_locatie As String = plaats_opslaan_tijdelijke_bestanden + "/locatie_nieuwe_versie.txt"
    Private WithEvents bgw_downloaden As New BackgroundWorker

    '------------------------Downloaden uitbreidingen
    Private WithEvents bgw_controleren_op_updates_uitbreidingen As New BackgroundWorker
    ''' <summary>
    ''' Ends in "Stem " with a trailing space, so it is a path prefix rather than a complete file
    ''' path; the download address below has the same form.
    ''' </summary>
    Public locatie_huidige_versie_uitbreidingen As String = My.Application.Info.DirectoryPath & "\Uitbreidingen\Kindvriendelijke modus\Stem "
    Private locatie_downloaden_nieuwste_versie_uitbreiding_info As String = "http://updates.example/Examorgana/Uitbreidingen/Kindvriendelijke modus/Stem "
    Private plaats_opslaan_nieuwste_versie_uitbreidingen_info As String = plaats_opslaan_tijdelijke_bestanden & "/Uitbreidingen/Info stem.txt"
    Private info_uitbreidingen_updates(9, 2) As Object
    Private WithEvents bgw_downloaden_uitbreidingen As New BackgroundWorker
    Private gelukt_uitbreidingen As Boolean = True

    '------------------------Feedback
    Private WithEvents bgw_feedback_verzenden As New BackgroundWorker
    Private WithEvents bgw_feedback_antwoord As New BackgroundWorker
    Private Antwoord_feedback_aanwezig As Boolean = False

    '------------------------Kindvriendelijke modus
    Public gegevens_kindvriendelijke_versies(10, 1) As Boolean
    ''' <summary>
    ''' Three-dimensional string table of 4 by 31 by 2 entries.
    ''' </summary>
    Public actieve_kindvriendelijke_versie(3, 30, 1) As String
    Public uitbreidingen(10) As Boolean

    Private www As String = "3034677960437762677961637661477A61637661214779647660467A62647660657A6345765F657A6320647660467A6264766042677961437661677A616B6378624779606377622266775F44786367785F6378634778606377626779604377626779614D63786347785F6378627466775F44796366775F1F667A6345765F657A6347647660467A62647660622266775F44786367785F4C65796346775F647963621F2F64796346785F6378633565775F44796366775F"
    Private uitgevoerd As Boolean = False

    Private bestandslocatie_opslaan_testen As String = My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Test_server_upload.html"

    '=================================================================================================================================================== FEEDBACK

    '------------------------Feedback
    Private feedback_ok_locatie As String = "ftp://ftp.examorgana.example/" + My.Settings.Product_ID + ".txt"
    ''' <summary>
    ''' Product_ID is read from the settings when the window is constructed, so a later change to
    ''' that setting does not alter these server paths.
    ''' </summary>
    Private feedback_antwoord_locatie_server As String = "ftp://ftp.examorgana.example/" + My.Settings.Product_ID.ToString + " Antwoord "
    Private feedback_antwoord_locatie_computer As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\Examorgana 13\Feedback_antwoord.html"
    ''' <summary>
    ''' DateString is evaluated at construction, so this name carries the date the window was
    ''' created, not the date the feedback is sent.
    ''' </summary>
    Private bestandslocatie_op_server_feedback As String = "ftp://ftp.examorgana.example/" + My.Settings.Product_ID.ToString + " - " + DateString + "   Feedback --- "
    Private bestandslocatie_opslaan_testen_feedback As String = My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Test_Feedback.html"

    '=================================================================================================================================================== FEEDBACK

    '------------------------Filesgewijs
    Private opstarten_thema_willekeurig = False

    '------------------------converteren
    Private convertviewmodel As New ConvertViewModel
    ''' <summary>
    ''' Extensions are listed without a leading dot.
    ''' </summary>
    Dim ondersteunde_bestanden() As String = {"exa", "ohw", "oh4", "txt", "", "oh"}
    Private WithEvents bgw_converteren As New BackgroundWorker

    '------------------------registeren

    Private WithEvents bgw_registreren As New BackgroundWorker
    Private plaats_opslaan_registratie As String = "ftp://ftp.examorgana.example/"
    Private gelukt_registratie As Boolean = False


    '------------------------ Zoeklijst
    Private WithEvents bgw_zoeken_lijsten_maken As New BackgroundWorker With {.WorkerSupportsCancellation = True}

#End Region

End Class
