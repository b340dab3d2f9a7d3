' Loads one or more list files into the shared row collection Listviewmodel_lijsten and handles
' the start-screen and ribbon buttons that create, open, close and save lists. Bestanden_inlezen
' reads every path held in row 1 of Gegevens_geopende_lijsten. It parses an optional title line,
' an optional "==="-separated header and "="-separated question and answer lines. It then rebuilds
' row 0 with display names, updates the label and window title, and stores the recent-list entries
' in My.Settings. lijsten_recetten clears the open-list table, and gegevens_oefeningen_recetten
' resets the exercise state of each row.
Imports Microsoft.Windows.Controls.Ribbon
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Threading
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Text
Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow


    ''' <summary>
    ''' Expects Gegevens_geopende_lijsten(1, 0) to hold the number of files and (1, 1) onward their
    ''' full paths. Rows from all files are appended to one collection, in file order. An exception
    ''' outside the inner Try blocks goes to the final Catch, which resets the open-list table.
    ''' </summary>
    Public Sub Bestanden_inlezen()
        ' The exercise counters on the old rows are reset before the collection is cleared below.
        gegevens_oefeningen_recetten()
        Try
            Dim aantal_basis_regels As Integer = 0
            Listviewmodel_lijsten.RijCollectie.Clear()

            For bc As Integer = 1 To Gegevens_geopende_lijsten(1, 0)
                ' The file is read with the system default code page and split on CRLF only.
                Dim inhoud_bestand As String = My.Computer.FileSystem.ReadAllText(Gegevens_geopende_lijsten(1, bc), System.Text.Encoding.Default)
                ' This is reset for each file, so that each file's own title and header lines are
                ' skipped.
                aantal_basis_regels = 0
                Dim lijst_opgedeeld As String() = Split(inhoud_bestand, vbCrLf)

                ' A file that splits into exactly two lines is converted first. Its second line is
                ' consumed two characters at a time: each pair is read as hex with Val("&H"...),
                ' the value beveiligen(teller) for that pair's position is added, and the result
                ' becomes one character. "\ENTER/" in the result then marks the line breaks.
                If lijst_opgedeeld.Length = 2 Then
                    Dim teks_deel As String = lijst_opgedeeld(lijst_opgedeeld.Length - 1)
                    Dim uitvoer_bericht As String = ""
                    Dim teller As Integer = -1
                    Dim getal As Integer
                    Do While Len(teks_deel) > 0
                        teller += 1
                        Dim letter As Object = teks_deel.Substring(0, 2)
                        teks_deel = teks_deel.Substring(2)
                        Try
                            getal = Val("&H" & letter) + beveiligen(teller)
                        Catch ex As Exception
                        End Try
                        uitvoer_bericht &= Chr(getal)
                    Loop
                    Dim vervangtxt As String = Replace(uitvoer_bericht, "\ENTER/", vbCrLf)
                    lijst_opgedeeld = Split(vervangtxt, vbCrLf)

                End If


                Try ' de eerste regel voor juiste kolomnamen te hebben + nalezen of er een vraag is stellen + nalezen of er een antwoord moet zijn + invoervelden vullen

                    Dim kolomnamen_regel As Integer
                    If Strings.Left(lijst_opgedeeld(0), 3) = Right(lijst_opgedeeld(0), 3) And Right(lijst_opgedeeld(0), 3) = "***" Then
                        kolomnamen_regel = 1
                        aantal_basis_regels = 1
                    Else
                        kolomnamen_regel = 0
                    End If
                    ' The If covers a file that holds only a title line. The empty string then
                    ' splits into one part, so the default names are used.
                    Dim header_opgedeeld As String() = Split(If(kolomnamen_regel < lijst_opgedeeld.Length, lijst_opgedeeld(kolomnamen_regel), ""), "===")

                    ' Only a line that "===" splits into exactly two parts counts as a header.
                    ' Without one (or with only a title line), the default names are used and the
                    ' data starts at aantal_basis_regels, which is 0 or 1.
                    If header_opgedeeld.Length = 2 Then ' er is een vraag en antwoordkolom, kolomnamen aanvullen
                        aantal_basis_regels = aantal_basis_regels + 1
                        ' A header equal to any of the three taal(96, n) entries is shown as the
                        ' single taal(96, -1) text. Any other header text is kept as a custom
                        ' column name.
                        If header_opgedeeld(0) = taal(96, 0) Or header_opgedeeld(0) = taal(96, 1) Or header_opgedeeld(0) = taal(96, 2) Then
                            Me.Listviewmodel_lijsten.Vraag = taal(96, -1)
                            Me.txt_vraag_lijst_maken.Text = taal(96, -1) & ":"

                        Else
                            Me.Listviewmodel_lijsten.Vraag = header_opgedeeld(0)
                            txt_vraag_lijst_maken.Text = header_opgedeeld(0) & ":"
                        End If

                        ' The answer column follows the same rule, using taal(97, n).
                        If header_opgedeeld(1) = taal(97, 1) Or header_opgedeeld(1) = taal(97, 0) Or header_opgedeeld(1) = taal(97, 2) Then
                            txt_antwoord_lijst_maken.Text = taal(97, -1) & ":"

                            Me.Listviewmodel_lijsten.Antwoord = taal(97, -1)
                        Else
                            Me.Listviewmodel_lijsten.Antwoord = header_opgedeeld(1)
                            txt_antwoord_lijst_maken.Text = header_opgedeeld(1) & ":"
                        End If
                    Else ' geen kolomnamen aanwezig, alles vullen met standaard waarden
                        Me.Listviewmodel_lijsten.Vraag = taal(96, -1)
                        Me.Listviewmodel_lijsten.Antwoord = taal(97, -1)
                        Me.txt_vraag_lijst_maken.Text = taal(96, -1) & ":"
                        Me.txt_antwoord_lijst_maken.Text = taal(97, -1) & ":"
                    End If

                Catch ex As Exception
                End Try

                ' Each remaining line gives one row: the text before the first "=" is the
                ' question, and the text between the first and second "=" is the answer part. A
                ' line without "=" has no item_opgedeeld(1), so the Catch below reports it and the
                ' line adds no row.
                For item = aantal_basis_regels To lijst_opgedeeld.Length - 1

                    Try ' invullen van file met oefeningen
                        Dim item_verwerking As New rij
                        Dim item_opgedeeld As String() = Split(lijst_opgedeeld(item), "=")
                        item_verwerking.Vraag = item_opgedeeld(0)

                        ' The markers are searched for and split on without regard to case.
                        If InStr(item_opgedeeld(1), "*h*", CompareMethod.Text) = 0 And InStr(item_opgedeeld(1), "*f*", CompareMethod.Text) = 0 Then 'geen hints en geen files
                            item_verwerking.Antwoord = item_opgedeeld(1)
                        ElseIf InStr(item_opgedeeld(1), "*h*", CompareMethod.Text) = 0 And InStr(item_opgedeeld(1), "*f*", CompareMethod.Text) = 0 = False Then 'files zonder hint
                            Dim antwoord_file As String() = Split(item_opgedeeld(1), "*f*", -1, CompareMethod.Text)
                            item_verwerking.Antwoord = antwoord_file(0)
                            ' File names are separated by ", " and joined with vbCrLf. For example,
                            ' "a.png, b.png" becomes "a.png" & vbCrLf & "b.png".
                            Dim bestand_file As String() = Split(antwoord_file(1), ", ")
                            For antwoord_array = 0 To bestand_file.Length - 1
                                If antwoord_array <> 0 Then item_verwerking.Collectie_A_antwoorden &= vbCrLf
                                item_verwerking.Collectie_A_antwoorden &= bestand_file(antwoord_array)
                            Next
                        ElseIf InStr(item_opgedeeld(1), "*h*", CompareMethod.Text) = 0 = False And InStr(item_opgedeeld(1), "*f*", CompareMethod.Text) = 0 Then 'hints zonder file
                            ' For example, "huis*h*woning" gives Antwoord "huis" and Hint
                            ' "woning".
                            Dim antwoord_file As String() = Split(item_opgedeeld(1), "*h*", -1, CompareMethod.Text)
                            item_verwerking.Antwoord = antwoord_file(0)
                            item_verwerking.Hint = antwoord_file(1)
                        ElseIf InStr(item_opgedeeld(1), "*h*", CompareMethod.Text) = 0 = False And InStr(item_opgedeeld(1), "*f*", CompareMethod.Text) = 0 = False Then 'hints met file
                            ' This branch expects answer*h*hint*h*...*f*files, and takes the files
                            ' from the third "*h*" part after its "*f*". For example,
                            ' "huis*h*woning*h**f*a.png, b.png" gives Antwoord "huis", Hint
                            ' "woning" and the files "a.png" & vbCrLf & "b.png". With only one
                            ' "*h*", antwoord_file(2) does not exist and the Catch reports the
                            ' line.
                            Dim antwoord_file As String() = Split(item_opgedeeld(1), "*h*", -1, CompareMethod.Text)
                            item_verwerking.Antwoord = antwoord_file(0)
                            item_verwerking.Hint = antwoord_file(1)
                            Dim eind_h As String() = Split(antwoord_file(2), "*f*", -1, CompareMethod.Text)
                            Dim bestand_file As String() = Split(eind_h(1), ", ")
                            For antwoord_array = 0 To bestand_file.Length - 1
                                If antwoord_array <> 0 Then item_verwerking.Collectie_A_antwoorden &= vbCrLf
                                item_verwerking.Collectie_A_antwoorden &= bestand_file(antwoord_array)
                            Next
                        Else
                            MessageBox.Show(taal(232) & " (" & Gegevens_geopende_lijsten(1, bc) & ")" & vbCrLf & taal(233), taal(235))
                        End If

                        ' Every parsed row starts marked as used.
                        item_verwerking.Gebruiken = True
                        Listviewmodel_lijsten.RijCollectie.Add(item_verwerking)
                    Catch ex As Exception
                        MessageBox.Show(taal(234), taal(234), MessageBoxButton.OK, MessageBoxImage.Exclamation)
                    End Try

                Next
            Next
            ' This is called once, after the rows from all files are in the collection.
            Me.Listviewmodel_lijsten.rangnummers()
            Gegevens_geopende_lijsten(0, 0) = 0

            ' Row 0 is rebuilt from row 1. Each name is the part of the path after the last "\"
            ' and before the first ".ex", so "C:\lijsten\frans.ex" gives "frans". (0, 0) ends
            ' equal to (1, 0).
            For teller As Integer = 1 To Gegevens_geopende_lijsten(1, 0)
                Dim locatie_gesplitst As String() = Split(Gegevens_geopende_lijsten(1, teller), "\")
                Dim bestandslocaties As String() = Split(locatie_gesplitst(locatie_gesplitst.Length - 1), ".ex")

                Gegevens_geopende_lijsten(0, teller) = bestandslocaties(0)
                Gegevens_geopende_lijsten(0, 0) += 1
            Next
            Dim bestandsnamen As Object = Gegevens_geopende_lijsten(0, 1)
            ' With several files, the label shows the count followed by the comma-joined names. A
            ' single file gets the taal(237) prefix with just its name.
            If Gegevens_geopende_lijsten(0, 0) > 1 Then
                Lbl_bestanden.Content = taal(236) & " " & Gegevens_geopende_lijsten(0, 0) & "): "

                For bc As Integer = 2 To Gegevens_geopende_lijsten(0, 0)
                    bestandsnamen &= ", " & Gegevens_geopende_lijsten(0, bc)
                Next
                Dim aantal_karakters() As Char = CType(bestandsnamen, Char())
                ' Joined names longer than 51 characters are cut to the first 51 plus "...". For
                ' example, 60 characters give Length - 1 = 59, which is over 50, so indices 0 to
                ' 50 are kept.
                If aantal_karakters.Length - 1 > 50 Then
                    bestandsnamen = ""
                    For teller8 = 0 To 50
                        bestandsnamen += aantal_karakters(teller8)
                    Next
                    bestandsnamen += "..."
                End If
            Else
                Lbl_bestanden.Content = taal(237) & " "
            End If
            Lbl_bestanden.Content += bestandsnamen
            Me.Title = My.Application.naam_programma_titel & bestandsnamen

            welke_pagina_nu = "0"
            weergeven_pagina(False, "0")
            Try
                ' A single entry named taal(222), the same text the label shows when no list is
                ' open, is removed before the real entries are added.
                If class_verzameling_recente_lijsten.Verzameling_recente_lijsten.Count = 1 Then
                    If class_verzameling_recente_lijsten.Verzameling_recente_lijsten(0).Naam = taal(222) Then
                        class_verzameling_recente_lijsten.Verzameling_recente_lijsten.RemoveAt(0)
                    End If
                End If

                ' An existing entry with the same location is removed first (only the first
                ' match), so reopening a file adds no duplicate entry.
                For teller As Integer = 1 To Gegevens_geopende_lijsten(1, 0)
                    For teller2 = 0 To class_verzameling_recente_lijsten.Verzameling_recente_lijsten.Count - 1
                        If class_verzameling_recente_lijsten.Verzameling_recente_lijsten(teller2).Locatie = Gegevens_geopende_lijsten(1, teller).ToString Then
                            class_verzameling_recente_lijsten.Verzameling_recente_lijsten.RemoveAt(teller2)
                            Exit For
                        End If
                    Next
                    class_verzameling_recente_lijsten.AddNew_recent_bestand(My.Computer.FileSystem.GetName(Gegevens_geopende_lijsten(1, teller).ToString), Gegevens_geopende_lijsten(1, teller).ToString)
                Next
                ' The setting is rebuilt from the whole list, one "Naam:::Locatie" line per entry,
                ' and saved at once.
                My.Settings.Recente_lijsten = ""
                For teller2 = 0 To class_verzameling_recente_lijsten.Verzameling_recente_lijsten.Count - 1
                    My.Settings.Recente_lijsten &= class_verzameling_recente_lijsten.Verzameling_recente_lijsten(teller2).Naam & ":::" & class_verzameling_recente_lijsten.Verzameling_recente_lijsten(teller2).Locatie & vbCrLf
                Next
                My.Settings.Save()
            Catch ex As Exception

            End Try

        Catch ex As Exception
            If MessageBox.Show(taal(234) & vbCrLf & taal(238), taal(235), MessageBoxButton.YesNo, MessageBoxImage.Error) = MessageBoxResult.Yes Then
                Try
                Catch ex2 As Exception
                End Try
            End If
            ' After a failed load, rows 0 to 2 are cleared so that no partially read list stays
            ' marked as open.
            lijsten_recetten(0, 2)
            ' The label and title go back to the state shown when no list is open.
            Lbl_bestanden.Content = taal(219) & taal(222)
            Me.Title = My.Application.naam_programma_titel & taal(221)
        End Try
    End Sub

    ''' <summary>
    ''' Clears rows begin_gegevens to einde_gegevens in every column. It then puts "0" back in
    ''' column 0 of row 0 and row 1 when they are in range; row 2 gets no such value. Length / 3
    ''' equals the column count only while the array has three rows. For example, a 3 by 11 array
    ''' has Length 33, so columns 0 to 10 are cleared.
    ''' </summary>
    Public Sub lijsten_recetten(ByVal begin_gegevens, ByVal einde_gegevens)
        For teller As Integer = 0 To Gegevens_geopende_lijsten.Length / 3 - 1
            For teller3 As Integer = begin_gegevens To einde_gegevens
                Gegevens_geopende_lijsten(teller3, teller) = ""
            Next
        Next

        For teller3 As Integer = begin_gegevens To einde_gegevens
            Select Case teller3
                Case 0
                    Gegevens_geopende_lijsten(0, 0) = "0"
                Case 1
                    Gegevens_geopende_lijsten(1, 0) = "0"
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Clears the mistake count, the mistake list and the used-in-exercise flag of every row. On an
    ''' empty collection it returns at once, and gegevens_oef_actief(0, 2) keeps its value.
    ''' </summary>
    Public Sub gegevens_oefeningen_recetten()
        If Listviewmodel_lijsten.RijCollectie.Count = 0 Then
            Exit Sub
        End If
        For i = 0 To Listviewmodel_lijsten.RijCollectie.Count - 1
            Listviewmodel_lijsten.RijCollectie(i).Aantal_keer_fout = "0"
            Listviewmodel_lijsten.RijCollectie(i).Gemaakte_fouten = ""
            Listviewmodel_lijsten.RijCollectie(i).Al_gebruikt_oefeningen = False

            gegevens_oef_actief(0, 2) = "0"
        Next
    End Sub

    Private Sub btn_lijst_maken_opstartscherm_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btn_lijst_maken_opstartscherm.Click
        ' Switches to the second ribbon tab before starting a new list.
        Me.Ribbon.SelectedItem = Me.Ribbon.Items(1)
        Me.Btn_nieuwe_lijst_Click(sender, e)
    End Sub

    Private Sub btn_lijst_openen_opstartscherm_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btn_lijst_openen_opstartscherm.Click
        Me.Btn_lijst_openen_bestand_Click(sender, e)
    End Sub

    Private Sub btn_lijsten_sluiten_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btn_lijsten_sluiten.Click
        ' Only after the user confirms are rows 0 to 2 of the table, the row collection and the
        ' label reset.
        If MessageBox.Show(taal(239), taal(240), MessageBoxButton.YesNo, MessageBoxImage.Exclamation) = MessageBoxResult.Yes Then

            lijsten_recetten(0, 2)
            Me.Listviewmodel_lijsten.RijCollectie.Clear()
            gegevens_oefeningen_recetten()
            Lbl_bestanden.Content = taal(219) & taal(222)
        End If


    End Sub

    Private Sub btn_actieve_lijst_sluiten_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btn_actieve_lijst_sluiten.Click
        Me.btn_lijsten_sluiten_Click(sender, e)
    End Sub

    Private Sub Btn_nieuwe_lijst_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_nieuwe_lijst.Click
        ' With no list open, the current window becomes an empty new list, and the count cell gets
        ' "-1" instead of a file count. With lists open, nieuw_venster opens a separate window, so
        ' the current lists stay loaded.
        If Gegevens_geopende_lijsten(0, 0) = "0" Or Gegevens_geopende_lijsten(0, 0) = "" Then
            Gegevens_geopende_lijsten(0, 0) = "-1"
            Lbl_bestanden.Content = taal(241)
            welke_pagina_nu = "0"
            weergeven_pagina(False, "0")
            status_recetten(3000)
            Exit Sub
        End If

        My.Application.nieuw_venster("nieuwelijst")


    End Sub

    Private Sub Btn_opslaan_actieve_lijsten_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn_opslaan_actieve_lijsten.Click
        Lijst_opslaan("alles", "")
    End Sub
End Class
