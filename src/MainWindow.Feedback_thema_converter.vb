Imports System.Net
Imports System.Windows
Imports System.Windows.Controls
Imports System.IO
Imports Microsoft.Win32
Imports System.Linq
Imports System.Text


Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Windows.Controls.Primitives
Imports System.Net.Mail
Imports System.Windows.Media.Animation
Imports System.Windows.Media
Imports System.Timers
Imports Microsoft.Windows.Controls.Ribbon
Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

#Region "Feedback systeem"
    ''' <summary>
    ''' The result is a taal text chosen by the step that ends the method: taal(147) when the first
    ''' download succeeds, taal(146) when all server names are taken, taal(163) after an upload, and
    ''' taal(164) when writing or uploading throws.
    ''' </summary>
    Public Function Feedback(ByVal naam As String, ByVal email As String, ByVal inhoud As String, ByVal tijd As String)
        Dim bestand_op_server As String = Nothing
        Dim verzenddata As String

        ' Name, e-mail, message and time are HTML-encoded before insertion, so markup typed by the
        ' user shows as text. Line breaks in the message are turned into <br> after encoding.
        verzenddata = "<html><head><title>Feedback door " + WebUtility.HtmlEncode(naam) + "</title></head><body><b>" + WebUtility.HtmlEncode(naam) + ":</b> <i>" + WebUtility.HtmlEncode(email) + "</i><br><b>Opmerking:</b><br><i>" + Replace(WebUtility.HtmlEncode(inhoud), ControlChars.NewLine, "<br>") + "</i><br>" + "<hr>" + "<b>" + "Verstuurt om " + WebUtility.HtmlEncode(tijd) + "<br>" + "Versie van de gebruiker: " + My.Application.huidige_versie + "<br/>" + "<u>Kindvriendelijke versie:</u>" + "<br/>"
        ' Ten lines are always written, numbered from 1, and each reports whether entry d of
        ' gegevens_kindvriendelijke_versies has a true value at (d, 0).
        For d = 0 To 9
            If gegevens_kindvriendelijke_versies(d, 0) = True Then
                verzenddata = verzenddata + "Stem " + CStr(d + 1) + ": geïnstalleerd"
            Else
                verzenddata = verzenddata + "Stem " + CStr(d + 1) + ": Niet aanwezig"
            End If
            verzenddata = verzenddata + "<br/>"
        Next
        verzenddata = verzenddata + "<br/>" + "<p>Product ID:" + My.Settings.Product_ID.ToString + "</p></body></html>"

        Try
            'Controlen 
            '   S.1   - Bestand aanwezig?
            '   S,2  - Als bestand aanwezig Verwijderen!
            '   S.3   - Aanmaken nieuw bestand
            '   S.4   - Controle, is bestand wel geuplload? Geen error controle/vergelijking tussen. (Verwijderen)

            If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Feedback_ok_testen.txt") = True Then
                My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Feedback_ok_testen.txt")
            End If
            ' If this download succeeds, the result is taal(147) and nothing is uploaded. The
            ' feedback file is written and sent only when this call throws.
            My.Computer.Network.DownloadFile(feedback_ok_locatie, My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Feedback_ok_testen.html", "FTP_USERNAME", CStr(get_that()), False, 1000000, True)
            Feedback = taal(147, -1)
        Catch ex As Exception
            Try
                ' UploadFile sends a file from disk, so the body is first saved in the temp folder
                ' and removed again after a successful upload.
                My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Feedback.html", verzenddata, False, System.Text.Encoding.Default)

                ' Server names 1.html to 4.html are probed in order. A download that succeeds
                ' means the name is taken, and the first one that throws is chosen. For example,
                ' with 1.html and 2.html present, 3.html is used. Reaching c = 5 means all four
                ' are taken.
                For c = 1 To 5
                    If c = 5 Then
                        Feedback = taal(146, -1)
                        GoTo einde
                    End If

                    Try
                        ' Any exception counts as a free name, not only a missing file.
                        My.Computer.Network.DownloadFile(bestandslocatie_op_server_feedback + c.ToString + ".html", bestandslocatie_opslaan_testen_feedback, "FTP_USERNAME", CStr(get_that()))

                        My.Computer.FileSystem.DeleteFile(bestandslocatie_opslaan_testen_feedback)
                    Catch exc As Exception
                        bestand_op_server = bestandslocatie_op_server_feedback + c.ToString + ".html"
                        Exit For
                    End Try
                Next

                ' bestand_op_server is set here only when the loop left through Exit For, because
                ' c = 5 leaves through GoTo.
                My.Computer.Network.UploadFile(My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Feedback.html", bestand_op_server, "FTP_USERNAME", CStr(get_that()))
                My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.SpecialDirectories.Temp + "/Examorgana 13/Feedback.html")
                Feedback = taal(163, -1)
            Catch exc As Exception
                ' Reached when writing the temporary file, probing or uploading throws.
                Feedback = taal(164, -1)
            End Try
        End Try

einde:
    End Function


    ''' <summary>
    ''' Tries slots 1 to 10 in order. It returns the local path for the first reply that downloads,
    ''' after asking the server to delete it. When none downloads, the result is the string "False".
    ''' </summary>
    Public Function Controleren_antwoord_feedback()
        'Zoek de juiste locatie
        Try
            For d = 1 To 10
                Try
                    ' The local copy is removed first because this DownloadFile overload does not
                    ' overwrite an existing file and would throw.
                    If My.Computer.FileSystem.FileExists(feedback_antwoord_locatie_computer) = True Then
                        My.Computer.FileSystem.DeleteFile(feedback_antwoord_locatie_computer)
                    End If

                    My.Computer.Network.DownloadFile(feedback_antwoord_locatie_server + d.ToString + ".html", feedback_antwoord_locatie_computer, "FTP_USERNAME", CStr(get_that()))
                    ' The delete result is not checked, so the local path is returned either way.
                    Verwijderen_antwoord_feedback(feedback_antwoord_locatie_server + d.ToString + ".html")
                    Return feedback_antwoord_locatie_computer
                Catch ex As Exception

                End Try
            Next
            Return "False"
        Catch ex As Exception
            Return "False"
        End Try
    End Function

    ''' <summary>
    ''' Sends an FTP DELETE for the given full URL and returns "True" once the server responds.
    ''' GetResponse throws on an FTP error reply, so an error reply gives the other string, as any
    ''' exception does.
    ''' </summary>
    Public Function Verwijderen_antwoord_feedback(ByVal bestand_te_verwijderen As String)

        Try
            Dim ftp As FtpWebRequest = DirectCast(WebRequest.Create(bestand_te_verwijderen), FtpWebRequest)
            ftp.Credentials = New NetworkCredential("FTP_USERNAME", get_that().ToString)
            ftp.Method = WebRequestMethods.Ftp.DeleteFile
            Dim response As FtpWebResponse = DirectCast(ftp.GetResponse(), FtpWebResponse)
            ' Closing the response releases the FTP connection.
            response.Close()
            Return "True"
        Catch ex As Exception
            Return "Fals"
        End Try
    End Function

#End Region

    
    ''' <summary>
    ''' Runs on every gallery selection change, including changes that thema_instellen makes in
    ''' code.
    ''' </summary>
    Private Sub RibbonGAllery_Thema_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of System.Object)) Handles RibbonGAllery_Thema.SelectionChanged
        thema_instellen()
    End Sub

    ''' <summary>
    ''' Follows one of three paths: a random pick once per start when Thema_willekeurig is set, an
    ''' empty bepaald that applies the gallery's current selection, or a given bepaald that selects
    ''' the matching gallery item and recurses to apply it.
    ''' </summary>
    Public Sub thema_instellen(Optional ByVal bepaald As String = "")
        'Willekeurige thema instellen indien aangevinkt
        If My.Settings.Thema_willekeurig = True And opstarten_thema_willekeurig = False Then
            ' Set before the recursive call, so that call and the SelectionChanged handler fired
            ' by setting SelectedItem both take the Else branch instead of picking again.
            opstarten_thema_willekeurig = True
            Dim getal_thema As New System.Random
            Randomize()
            ' Random.Next(n) returns 0 to n - 1, so any item of Ribbon_GAllery_thema_aantal can be
            ' chosen.
            Dim willekeurig_getal As Integer = getal_thema.Next(Ribbon_GAllery_thema_aantal.Items.Count)
            Dim kleur_thema As RibbonGalleryItem
            kleur_thema = CType(Ribbon_GAllery_thema_aantal.Items(willekeurig_getal), RibbonGalleryItem)
            RibbonGAllery_Thema.SelectedItem = kleur_thema
            thema_instellen()

        Else

            If bepaald = "" Then
                Try
                    Dim resDict As New ResourceDictionary
                    Dim item_geselecteerd As RibbonGalleryItem
                    item_geselecteerd = CType(RibbonGAllery_Thema.SelectedItem, RibbonGalleryItem)
                    Dim naam_thema As String = item_geselecteerd.Name.ToString

                    Dim themanaam As String
                    ' The gallery item's Name selects a theme name from taal(64, 0) to taal(72,
                    ' 0). That name is placed between "thema_" and ".xaml" to form the resource
                    ' file name.
                    If naam_thema = "RbnGalIt_thema_standaard" Then
                        themanaam = CStr(taal(64, 0))
                    ElseIf naam_thema = "RbnGalIt_thema_geel" Then
                        themanaam = CStr(taal(65, 0))
                    ElseIf naam_thema = "RbnGalIt_thema_blauw" Then
                        themanaam = CStr(taal(66, 0))
                    ElseIf naam_thema = "RbnGalIt_thema_turkoois" Then
                        themanaam = CStr(taal(67, 0))
                    ElseIf naam_thema = "RbnGalIt_thema_groen" Then
                        themanaam = CStr(taal(68, 0))
                    ElseIf naam_thema = "RbnGalIt_thema_rood" Then
                        themanaam = CStr(taal(69, 0))
                    ElseIf naam_thema = "RbnGalIt_thema_paars" Then
                        themanaam = CStr(taal(70, 0))
                    ElseIf naam_thema = "RbnGalIt_thema_Regenboog" Then
                        themanaam = CStr(taal(71, 0))
                    ElseIf naam_thema = "RbnGalIt_thema_Zwart" Then
                        themanaam = CStr(taal(72, 0))
                    End If

                    resDict.Source = New Uri("thema_" + themanaam + ".xaml", UriKind.Relative)

                    ' The applied source is stored in My.Settings.Thema as relative URI text and
                    ' saved at once.
                    huidige_thema.Source = resDict.Source
                    My.Settings.Thema = huidige_thema.Source.ToString
                    My.Settings.Save()
                Catch ex As Exception
                    MessageBox.Show(CStr(taal(50, -1)), "", MessageBoxButton.OK, MessageBoxImage.Error)


                End Try
            Else

                Try
                    ' Reduces the text to the part after the last backslash, with "thema_" and
                    ' ".xaml" removed. For example, "C:\x\thema_Rood.xaml" becomes "Rood", which
                    ' maps to index 5. A bare name without a backslash gives one Split element and
                    ' works the same way.
                    Dim bepaalt = Replace(bepaald, "thema_", "")

                    Dim bepaalt_split As String() = Split(bepaalt, "\")
                    Dim bepaalt_einde As String = Replace(bepaalt_split(bepaalt_split.Length - 1), ".xaml", "")

                    Dim themanaam As Integer

                    ' The index must follow the order of the items in Ribbon_GAllery_thema_aantal.
                    ' A name outside these nine leaves themanaam at 0, the first item.
                    Select Case bepaalt_einde
                        Case "Standaard"
                            themanaam = 0
                        Case "Geel"
                            themanaam = 1
                        Case "Blauw"
                            themanaam = 2
                        Case "Turkoois"
                            themanaam = 3
                        Case "Groen"
                            themanaam = 4
                        Case "Rood"
                            themanaam = 5
                        Case "Paars"
                            themanaam = 6
                        Case "Regenboog"
                            themanaam = 7
                        Case "Zwart"
                            themanaam = 8
                    End Select

                    Dim kleur_thema As RibbonGalleryItem
                    kleur_thema = CType(Ribbon_GAllery_thema_aantal.Items(themanaam), RibbonGalleryItem)
                    RibbonGAllery_Thema.SelectedItem = kleur_thema
                    ' Applies the newly selected item through the empty-bepaald path.
                    thema_instellen()
                Catch ex As Exception
                    MessageBox.Show(CStr(taal(50, -1)), "", MessageBoxButton.OK, MessageBoxImage.Error)
                    Exit Sub


                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Each size change builds a new RotateTransform centred on the image's current size and
    ''' replaces the previous one, so the spin stays centred after resizing. One turn takes 600
    ''' seconds and repeats forever. With Animatie off, any existing transform is left as it is.
    ''' </summary>
    Private Sub image_laden_SizeChanged(ByVal sender As System.Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles image_laden.SizeChanged
        If My.Settings.Animatie = True Then
            Dim draai_animatie As New System.Windows.Media.Animation.DoubleAnimation
            draai_animatie.From = 0
            draai_animatie.To = 360
            draai_animatie.Duration = New Duration(TimeSpan.FromSeconds(600))
            draai_animatie.RepeatBehavior = RepeatBehavior.Forever
            Dim draaien As New RotateTransform
            draaien.CenterX = image_laden.ActualWidth / 2
            draaien.CenterY = image_laden.ActualHeight / 2
            image_laden.RenderTransform = draaien
            draaien.BeginAnimation(RotateTransform.AngleProperty, draai_animatie)
        End If
    End Sub

    Private Sub CBox_animatie_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CBox_animatie.Click

        ' IsChecked is a nullable Boolean, so an indeterminate state does not equal True and is
        ' stored as False.
        If CBox_animatie.IsChecked = True Then
            My.Settings.Animatie = True
        Else
            My.Settings.Animatie = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub Btn_nieuw_venster_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_nieuw_venster.Click
        My.Application.nieuw_venster("")
    End Sub

    Private Sub btn_lijsten_converteren_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btn_lijsten_converteren.Click
        ' btn_lijst_herstellen_opstartscherm_Click reaches the same page by calling this handler.
        weergeven_pagina(True, 6)
    End Sub


    ''' <summary>
    ''' The setting is read only when files are added in Btn_nieuw_bestand_Click, so toggling it
    ''' does not change entries already in the list.
    ''' </summary>
    Private Sub RCBox_converteren_vervangen_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RCBox_converteren_vervangen.Unchecked
        My.Settings.Converter_vervangen = False
        My.Settings.Save()
    End Sub

    Private Sub RCBox_converteren_vervangen_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles RCBox_converteren_vervangen.Checked
        My.Settings.Converter_vervangen = True
        My.Settings.Save()
    End Sub
    Private Sub Btn_nieuw_bestand_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_nieuw_bestand_converter.Click
        ' The filter opens on all files, so unsupported types can be picked. They are flagged in
        ' the validation loop below.
        Dim zoeker_2 As New OpenFileDialog
        zoeker_2.Multiselect = True
        zoeker_2.DefaultExt = "*.*"
        zoeker_2.Filter = "Alle bestanden|*.*|Overhoorbestanden versie 4|*.oh4|Overhoorbestanden voor windows|*.ohw|Examorgana 13-lijsten|*.exa"
        zoeker_2.Title = "Selecteer de bestanden dat u wilt converteren!"

        ' The dialog result is not checked. Cancelling leaves FileNames empty, and the length test
        ' below then exits early.
        zoeker_2.ShowDialog()

        Dim locatie_2() As String = zoeker_2.FileNames
        If locatie_2.Length = 0 Then
            Exit Sub
        End If

        For c = 0 To locatie_2.Length - 1
            'Minimale eisen
            '   -Naam bestand
            '   -Locatie
            '   -Naam converteren
            '   -Type
            '   -Type_con (type converteren)
            '   -Fouten
            Dim naam, naam_con, map, locatie_con, type, type_con, vervangen As String

            naam = ""
            type = ""
            naam_con = ""
            map = ""
            ' Every entry targets exa, so an entry whose type is already exa is checked instead of
            ' converted.
            type_con = "exa"
            locatie_con = ""
            vervangen = ""

            ' Only the last dot separates the extension. For example, "C:\a\lijst.v2.oh4" gives
            ' map "C:\a\", naam "lijst.v2" and type "oh4", while "C:\a\lijst" gives naam "lijst"
            ' and an empty type.
            Dim verdeelmap() As String = Split(locatie_2(c), "\")
            For d = 0 To verdeelmap.Length - 2
                map = map + verdeelmap(d) + "\"
            Next
            'Naam ophalen
            Dim verdeeltype() As String = Split(verdeelmap(verdeelmap.Length - 1), ".")
            'Controleren of het type niet wordt vergeten.

            If verdeeltype.Length - 1 > 0 Then
                For d = 0 To verdeeltype.Length - 3
                    naam = naam + verdeeltype(d) + "."
                Next
                naam = naam + verdeeltype(verdeeltype.Length - 2)
            Else
                naam = verdeeltype(0)
            End If

            If verdeeltype.Length = 1 Then
                type = ""
            Else
                type = verdeeltype(verdeeltype.Length - 1)
            End If

            ' With replacing on, the target keeps the source name. Otherwise the suffix keeps the
            ' new file apart from the original.
            If My.Settings.Converter_vervangen = True Then
                vervangen = "True"
                naam_con = naam
            Else
                vervangen = "False"
                If type = "exa" Then
                    naam_con = naam + " gecontroleerd"
                Else
                    naam_con = naam + " geconverteerd"
                End If
            End If

            ' Output goes to the source folder.
            locatie_con = map

            convertviewmodel.AddNewConbestand(naam, map, naam_con, type, type_con, locatie_con, vervangen)
        Next


        'Checken of de aanwezige bestanden wel eens mogen converteren en controleren

        For d = 0 To convertviewmodel.ConBestandCollectie.Count - 1
            ' This loop covers the whole collection, not only the files just added, so the Fouten
            ' text of earlier entries, including a previous run's outcome, is rebuilt from
            ' scratch. Messages are appended, so one entry can carry several.
            convertviewmodel.ConBestandCollectie.Item(d).Fouten = ""

            If convertviewmodel.ConBestandCollectie.Item(d).Type = convertviewmodel.ConBestandCollectie.Item(d).Type_con Then
                convertviewmodel.ConBestandCollectie.Item(d).Fouten = convertviewmodel.ConBestandCollectie.Item(d).Fouten + "Zal op fouten controleren! "
            Else
                convertviewmodel.ConBestandCollectie.Item(d).Fouten = convertviewmodel.ConBestandCollectie.Item(d).Fouten + "Converteren naar exa-lijst! "
            End If

            'Kijken of het bestand wel bestaat
            If Not My.Computer.FileSystem.FileExists(convertviewmodel.ConBestandCollectie.Item(d).Locatie + convertviewmodel.ConBestandCollectie.Item(d).Naam + "." + convertviewmodel.ConBestandCollectie.Item(d).Type) Then
                convertviewmodel.ConBestandCollectie.Item(d).Fouten = convertviewmodel.ConBestandCollectie.Item(d).Fouten + "Bestand bestaat niet! "
            End If

            Dim niet_ondersteund As Boolean = True
            ' An entry counts as supported when its Type equals any entry of
            ' ondersteunde_bestanden.
            For c = 0 To ondersteunde_bestanden.Length - 1
                If convertviewmodel.ConBestandCollectie.Item(d).Type = ondersteunde_bestanden(c) Then
                    niet_ondersteund = False
                End If
            Next

            If niet_ondersteund = True Then
                convertviewmodel.ConBestandCollectie.Item(d).Fouten = convertviewmodel.ConBestandCollectie.Item(d).Fouten + "Bestandstype niet ondersteunt (mogelijlk verkeerde convertering)! "
            End If
        Next

        ' The same collection is assigned on every call, and later additions reach the view
        ' through its change notifications.
        Listview_converteren.ItemsSource = convertviewmodel.ConBestandCollectie
    End Sub

    Private Sub Btn_Verwijderen_converter_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_Verwijderen_converter.Click
        ' The upper bound is evaluated once, before the loop starts. Each pass removes
        ' SelectedItems(0), which shrinks the selection, so the loop clears all selected entries.
        For c = 0 To Listview_converteren.SelectedItems.Count - 1
            convertviewmodel.ConBestandCollectie.Remove(CType(Listview_converteren.SelectedItems(0), ConBestand))
        Next
    End Sub

    Private Sub Btn_converter_converteren_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_converter_converteren.Click

        lbl_status.Content = "Bezig met converteren!"
        Lbl_converter.Text = "Bezig met converteren..."
        ' RunWorkerAsync returns at once and DoWork runs on another thread, so the lines after it
        ' run while conversion is still in progress.
        bgw_converteren.RunWorkerAsync()

        status_recetten(6000)
        ' Disabling the page stops a second start while the worker is busy, which RunWorkerAsync
        ' would reject with an exception. bgw_converteren_RunWorkerCompleted enables the page
        ' again.
        Pagina_converter.IsEnabled = False
    End Sub

End Class
