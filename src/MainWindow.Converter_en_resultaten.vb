' Converts word-list files on a BackgroundWorker and handles list editing and the results page of
' the main window. The worker walks convertviewmodel.ConBestandCollectie, reads each file, keeps
' only its "question=answer" pairs under the hoofding text, writes them to the target path and
' records the outcome in the item's Fouten text. The completion handler then resets the status
' labels and turns the converter page back on. The list-editing and results handlers all read and
' change the shared rows in Listviewmodel_lijsten.RijCollectie, so the results page shows whatever
' counts and texts those rows hold when resultaatpagina_laden runs.
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Microsoft.Windows.Controls.Ribbon
Imports Microsoft.Win32
Imports System.Windows.Media.Animation
Imports System.Windows.Threading

Partial Public Class MainWindow
    Inherits RibbonWindow

#Region "Converter"
    ''' <summary>
    ''' Runs on the worker thread and handles one collection item per pass. Each item's result is
    ''' written to its own Fouten text, so a failure in one file does not stop the others. The
    ''' branch is picked by the item's Type, which is the file extension without its dot.
    ''' </summary>
    Public Sub bgw_converteren_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_converteren.DoWork
        For i As Integer = 0 To convertviewmodel.ConBestandCollectie.Count - 1
            Select Case convertviewmodel.ConBestandCollectie.Item(i).Type
                Case "exa"
                    Try
                        MessageBox.Show("Controleren op fouten werkt nog niet, beschikbaar in een van de volgende versies!")
                    Catch ex As Exception
                        convertviewmodel.ConBestandCollectie.Item(i).Fouten = "Controleren op fouten mislukt!"
                    End Try
                Case "txt"
                    Try
                        Dim tekst As String = hoofding
                        ' The source path is Locatie + Naam + "." + Type, so Locatie must already
                        ' end with a path separator. The text is read with the system's default
                        ' code page and split on CRLF only, so lines that end in a bare LF stay
                        ' joined.
                        Dim lijnen() As String = Split(My.Computer.FileSystem.ReadAllText(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam + "." + convertviewmodel.ConBestandCollectie.Item(i).Type, Encoding.Default), vbCrLf)
                        For j As Integer = 0 To lijnen.Length - 1
                            ' Tries " = " first and falls back to a bare "=". For example, "huis =
                            ' house" and "huis=house" both give ["huis", "house"]. In "a = b = c"
                            ' only "a" and "b" are kept, and a line with no "=" at all stays a
                            ' single part and is dropped below.
                            Dim tabs() As String = Split(lijnen(j), " = ")
                            If tabs.Length = 1 Then
                                tabs = Split(lijnen(j), "=")
                            End If
                            ' Font lines, lines starting with "***" and lines without a separator
                            ' add nothing to the output. Every kept line is written as
                            ' "question=answer" on a new line after the hoofding text.
                            If tabs(0).StartsWith("[FONT") Or tabs(0).StartsWith("***") Or tabs.Length = 1 Then

                            Else
                                tekst = tekst + vbCrLf + tabs(0) & "=" & tabs(1)
                            End If
                        Next
                        ' WriteAllText with append False overwrites any existing target. The
                        ' target comes only from the _con fields, so it can differ from the source
                        ' in folder, name and extension.
                        My.Computer.FileSystem.WriteAllText(convertviewmodel.ConBestandCollectie.Item(i).Locatie_con + convertviewmodel.ConBestandCollectie.Item(i).Naam_con + "." + convertviewmodel.ConBestandCollectie.Item(i).Type_con, tekst, False, Encoding.Default)
                        If (convertviewmodel.ConBestandCollectie.Item(i).Vervangen = "1") Then My.Computer.FileSystem.DeleteFile(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam + "." + convertviewmodel.ConBestandCollectie.Item(i).Type)
                        ' Set before the delete below, so a failed delete shows as "Geslaagd!
                        ' Verwijderen bestand mislukt!" rather than as a failed conversion.
                        convertviewmodel.ConBestandCollectie.Item(i).Fouten = "Geslaagd!"
                        Try
                            If convertviewmodel.ConBestandCollectie.Item(i).Vervangen Then My.Computer.FileSystem.DeleteFile(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam + "." + convertviewmodel.ConBestandCollectie.Item(i).Type)
                        Catch ex As Exception
                            convertviewmodel.ConBestandCollectie.Item(i).Fouten += " Verwijderen bestand mislukt!"
                        End Try
                    Catch ex As Exception
                        ' Any read, parse or write error replaces the status with this message.
                        ' Files already written or deleted by this point stay as they are.
                        convertviewmodel.ConBestandCollectie.Item(i).Fouten = "Converteren mislukt!"
                    End Try
                ' Handles files without an extension. The source path is Locatie + Naam with no
                ' dot, but the output still gets "." + Type_con.
                Case ""
                    Try
                        Dim tekst As String = hoofding
                        ' Same parsing as the "txt" branch. Only the source path differs, because
                        ' it has no extension.
                        Dim lijnen() As String = Split(My.Computer.FileSystem.ReadAllText(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam, Encoding.Default), vbCrLf)
                        For j As Integer = 0 To lijnen.Length - 1
                            Dim tabs() As String = Split(lijnen(j), " = ")
                            If tabs.Length = 1 Then
                                tabs = Split(lijnen(j), "=")
                            End If
                            If tabs(0).StartsWith("[FONT") Or tabs(0).StartsWith("***") Or tabs.Length = 1 Then

                            Else
                                tekst = tekst + vbCrLf + tabs(0) & "=" & tabs(1)
                            End If
                        Next
                        My.Computer.FileSystem.WriteAllText(convertviewmodel.ConBestandCollectie.Item(i).Locatie_con + convertviewmodel.ConBestandCollectie.Item(i).Naam_con + "." + convertviewmodel.ConBestandCollectie.Item(i).Type_con, tekst, False, Encoding.Default)
                        If (convertviewmodel.ConBestandCollectie.Item(i).Vervangen = "1") Then My.Computer.FileSystem.DeleteFile(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam)
                        convertviewmodel.ConBestandCollectie.Item(i).Fouten = "Geslaagd!"
                        Try
                            If convertviewmodel.ConBestandCollectie.Item(i).Vervangen Then My.Computer.FileSystem.DeleteFile(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam)
                        Catch ex As Exception
                            convertviewmodel.ConBestandCollectie.Item(i).Fouten += " Verwijderen bestand mislukt!"
                        End Try
                    Catch ex As Exception
                        convertviewmodel.ConBestandCollectie.Item(i).Fouten = "Converteren mislukt!"
                    End Try
                Case Else
                    ' Only these three extensions are converted here. Their parsing differs from
                    ' the branches above: it splits only on " = " and does not filter "***" lines.
                    If convertviewmodel.ConBestandCollectie.Item(i).Type = "oh4" Or convertviewmodel.ConBestandCollectie.Item(i).Type = "ohw" Or convertviewmodel.ConBestandCollectie.Item(i).Type = "oh" Then
                        Try
                            ' Starts empty and not with hoofding. The hoofding text is put in only
                            ' when the first line (j = 0) is a font line or has no " = ".
                            Dim tekst As String = ""

                            Dim lijnen() As String = Split(My.Computer.FileSystem.ReadAllText(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam + "." + convertviewmodel.ConBestandCollectie.Item(i).Type, Encoding.Default), vbCrLf)
                            For j As Integer = 0 To lijnen.Length - 1
                                Dim tabs() As String = Split(lijnen(j), " = ")
                                ' Adds the line break before the next pair, and only when text
                                ' already exists and the line holds a pair. With a font first
                                ' line, "a = b" and "c = d" this gives hoofding, CRLF "a=b", CRLF
                                ' "c=d".
                                If (tekst = "") Or tabs.Length = 1 Then

                                Else
                                    tekst = tekst + vbCrLf
                                End If
                                If tabs(0).StartsWith("[FONT") Or tabs.Length = 1 Then
                                    ' If the first line is already a pair, the hoofding text is
                                    ' never added. The output then begins directly with that pair,
                                    ' with no leading line break.
                                    If j = 0 Then
                                        tekst = hoofding
                                    End If
                                Else
                                    tekst = tekst + tabs(0) + "=" + tabs(1)
                                End If

                            Next

                            My.Computer.FileSystem.WriteAllText(convertviewmodel.ConBestandCollectie.Item(i).Locatie_con + convertviewmodel.ConBestandCollectie.Item(i).Naam_con + "." + convertviewmodel.ConBestandCollectie.Item(i).Type_con, tekst, False, Encoding.Default)

                            If (convertviewmodel.ConBestandCollectie.Item(i).Vervangen = "1") Then My.Computer.FileSystem.DeleteFile(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam + "." + convertviewmodel.ConBestandCollectie.Item(i).Type)
                            convertviewmodel.ConBestandCollectie.Item(i).Fouten = "Geslaagd!"
                            Try
                                If convertviewmodel.ConBestandCollectie.Item(i).Vervangen Then My.Computer.FileSystem.DeleteFile(convertviewmodel.ConBestandCollectie.Item(i).Locatie + convertviewmodel.ConBestandCollectie.Item(i).Naam + "." + convertviewmodel.ConBestandCollectie.Item(i).Type)
                            Catch ex As Exception
                                convertviewmodel.ConBestandCollectie.Item(i).Fouten += " Verwijderen bestand mislukt!"
                            End Try
                        Catch ex As Exception
                            convertviewmodel.ConBestandCollectie.Item(i).Fouten = "Converteren mislukt!"
                        End Try
                    Else
                        ' Any other extension is left untouched and only gets this status message.
                        convertviewmodel.ConBestandCollectie.Item(i).Fouten = "Bestandstype niet ondersteunt!"
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' BackgroundWorker raises this event on the thread that started the worker, so it can touch
    ''' the labels and the page directly.
    ''' </summary>
    Private Sub bgw_converteren_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_converteren.RunWorkerCompleted
        lbl_status.Content = "Converteren voltooid!"
        Lbl_converter.Text = "Converteren voltooid"
        ' Passes 2000 to status_recetten after the completion text is set.
        status_recetten(2000)
        ' Lets the user use the converter page again after every item has a result.
        Pagina_converter.IsEnabled = True
    End Sub
#End Region
#Region "Opstartscherm"
    ''' <summary>
    ''' Saves the random-theme choice before applying the theme, so thema_instellen("") sees the new
    ''' setting. IsChecked is a nullable Boolean and is stored as it comes.
    ''' </summary>
    Private Sub CHoxWillkeurigThema_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CHoxWillkeurigThema.Click
        My.Settings.Thema_willekeurig = CHoxWillkeurigThema.IsChecked
        My.Settings.Save()
        thema_instellen("")
        ' Cleared after the theme is applied, whatever the checkbox state is.
        opstarten_thema_willekeurig = False
    End Sub
#End Region
#Region "Lijsten maken"
    ''' <summary>
    ''' Space left after the Gebruiken column and a 200 px reserve is shared 1.5 : 1.5 : 1.75 : 0.25
    ''' (five fifths in total). For example, width 1000 and Gebruiken 100 give breedte 700: Vraag 210,
    ''' Antwoord 210, Hint 245, Schrijffouten 200 + 35.
    ''' </summary>
    Private Sub Listview_lijsten_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles Listview_lijsten.SizeChanged
        ' ActualWidth is a Double. Assigning it to an Integer rounds it to a whole pixel before
        ' the column widths are subtracted.
        Dim breedte As Integer = Listview_lijsten.ActualWidth
        breedte -= GridViewColumn_Gebruiken.ActualWidth + 200

        GridViewColumn_Vraag.Width = breedte / 5 * 1.5
        GridViewColumn_Antwoord.Width = breedte / 5 * 1.5
        GridViewColumn_Hint.Width = breedte / 5 * 1.75
        GridViewColumn_Schrijffouten.Width = 200 + (breedte / 5 * 0.25)
    End Sub

    ''' <summary>
    ''' On Enter, selects a row whose Vraag is empty. In VB a String compared with = Nothing is also
    ''' true for "", and the loop does not stop early, so the last empty row in the collection wins.
    ''' </summary>
    Private Sub Txt_antwoord_lijsten_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            For i As Integer = 0 To Listviewmodel_lijsten.RijCollectie.Count - 1
                If Listviewmodel_lijsten.RijCollectie.Item(i).Vraag = Nothing Then
                    Listviewmodel_lijsten.Geselecteerde_rij = Listviewmodel_lijsten.RijCollectie.Item(i)
                End If
            Next
        End If
    End Sub



    Private Sub Btn_rij_verwijderen_lijsten_maken_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn_rij_verwijderen_lijsten_maken.Click
        Try
            If Listview_lijsten.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' The selection count is taken once before removing, because removing a row from the
            ' collection also drops it from SelectedItems and shrinks the list. That is also why
            ' index 0 is removed on every pass: with 3 selected rows the loop runs 3 times, and
            ' each time removes whatever is now first.
            Dim laatste_index As Integer = Listview_lijsten.SelectedItems.Count - 1
            For j As Integer = 0 To laatste_index
                Listviewmodel_lijsten.RijCollectie.Remove(Listview_lijsten.SelectedItems(0))
            Next

            ' Runs once after all removals, so it works on the final set of rows.
            Listviewmodel_lijsten.rangnummers()
        Catch ex As Exception
            ' Any failure while removing shows the text from taal(103, -1). Rows removed before
            ' the failure stay removed.
            MessageBox.Show(taal(103, -1))
        End Try
    End Sub

    Private Sub Btn_rij_toevoegen_lijsten_maken_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn_rij_toevoegen_lijsten_maken.Click
        Listviewmodel_lijsten.NieuweRijToevoegen()
    End Sub

    Private Sub Listview_lijsten_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Listview_lijsten.SelectionChanged
        ' Enabled first; only the empty-selection branch turns it off again.
        Btn_rij_verwijderen_lijsten_maken.IsEnabled = True
        If Listview_lijsten.SelectedItems.Count = 1 Then
            Btn_rij_verwijderen_lijsten_maken.Content = taal(94, -1)
        ElseIf Listview_lijsten.SelectedItems.Count = 0 Then
            Btn_rij_verwijderen_lijsten_maken.IsEnabled = False
        Else
            ' With several rows selected, the button shows the plural text and the count, for
            ' example taal(93, -1) & " (3)" for three rows.
            Btn_rij_verwijderen_lijsten_maken.Content = taal(93, -1) & " (" & Listview_lijsten.SelectedItems.Count & ")"
        End If
    End Sub

    ''' <summary>
    ''' On Enter, adds the box's text as one more answer of the selected row. Answers are kept in
    ''' one string separated by CRLF.
    ''' </summary>
    Private Sub txt_toevoegen_a_antwoord_KeyDown(sender As Object, e As KeyEventArgs)
        Try
            If e.Key = Key.Enter Then
                Dim txt As TextBox
                txt = DirectCast(sender, TextBox)
                ' With no selected row, SelectedIndex is -1. Item(-1) then throws, and the Catch
                ' shows the taal(101, -1) message.
                Dim rij_index As Integer = Listview_lijsten.SelectedIndex
                If txt.Text <> Nothing Then
                    ' Text equal to taal(100, -1) is the placeholder set on LostFocus, so it is
                    ' never stored as an answer.
                    If txt.Text <> taal(100, -1) Then
                        If Listviewmodel_lijsten.RijCollectie.Item(rij_index).Collectie_A_antwoorden = Nothing Then
                            ' Appending to Nothing in VB gives just the new text, so the first
                            ' answer has no leading line break.
                            Listviewmodel_lijsten.RijCollectie.Item(rij_index).Collectie_A_antwoorden += txt.Text
                        Else
                            Listviewmodel_lijsten.RijCollectie.Item(rij_index).Collectie_A_antwoorden += ControlChars.CrLf + txt.Text
                        End If
                        ' Cleared so the same answer is not added again by the LostFocus handler.
                        txt.Text = ""
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(taal(101, -1), "Failed", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the gray placeholder text so the user starts typing in an empty box.
    ''' </summary>
    Private Sub txt_toevoegen_a_antwoord_GotFocus(sender As Object, e As RoutedEventArgs)
        Dim txt As TextBox
        txt = DirectCast(sender, TextBox)
        txt.Text = ""
        txt.Foreground = Windows.Media.Brushes.Black
    End Sub
    ''' <summary>
    ''' Stores any pending text the same way Enter does. It then always puts back the gray
    ''' placeholder, so the box shows taal(100, -1) whenever it does not have focus.
    ''' </summary>
    Private Sub txt_toevoegen_a_antwoord_LostFocus(sender As Object, e As RoutedEventArgs)
        Try
            Dim txt As TextBox
            txt = DirectCast(sender, TextBox)
            Dim rij_index As Integer = Listview_lijsten.SelectedIndex
            If txt.Text <> Nothing Then
                If txt.Text <> taal(100, -1) Then
                    If Listviewmodel_lijsten.RijCollectie.Item(rij_index).Collectie_A_antwoorden = Nothing Then
                        Listviewmodel_lijsten.RijCollectie.Item(rij_index).Collectie_A_antwoorden += txt.Text
                    Else
                        Listviewmodel_lijsten.RijCollectie.Item(rij_index).Collectie_A_antwoorden += ControlChars.CrLf + txt.Text
                    End If
                    txt.Text = ""
                End If
            End If
            txt.Text = taal(100, -1)
            txt.Foreground = Windows.Media.Brushes.Gray
        Catch ex As Exception
            MessageBox.Show(taal(101, -1), "Failed", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds three new rows, each through the same NieuweRijToevoegen call as a single click.
    ''' </summary>
    Private Sub Btn_rij_toevoegen_lijsten_maken_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles Btn_rij_toevoegen_lijsten_maken.MouseDoubleClick
        Listviewmodel_lijsten.NieuweRijToevoegen()
        Listviewmodel_lijsten.NieuweRijToevoegen()
        Listviewmodel_lijsten.NieuweRijToevoegen()
    End Sub
#End Region
#Region "Resultaatpagina"
    ''' <summary>
    ''' Fills the results page from the passed settings and the shared rows, then shows page 7. The
    ''' option values are passed as ready-made display strings and are put into the labels
    ''' unchanged.
    ''' </summary>
    Public Sub resultaatpagina_laden(ByVal welke_oefening As Integer, ByVal spellingscorrectie As String, ByVal fouten_herhalen As String, ByVal bijde_richting As String, ByVal op_volgorde As String, ByVal steekproef As String, ByVal aantal_keuzes As String, ByVal behaalde_punten As Double, ByVal max_punten As Integer)

        lbl_subtitel_resultaat.Content = "U hebt alle oefeningen gemaakt en behaalde " + behaalde_punten.ToString + "/" + max_punten.ToString + "."
        lbl_punten_resultaat.Content = "Punten: " + behaalde_punten.ToString + "/" + max_punten.ToString

        ' 0, 1 and 2 pick the exercise-type summary. Any other value leaves the label with its
        ' previous content.
        Select Case welke_oefening
            Case 0
                lbl_info_oef_resultaat.Content = "Soort oefening: invullen" + ControlChars.CrLf + "Spellingscorrectie: " + spellingscorrectie + ControlChars.CrLf + "Fouten herhalen: " + fouten_herhalen + ControlChars.CrLf + "Bijde richtingen: " + bijde_richting + ControlChars.CrLf + "Op volgorde: " + op_volgorde + ControlChars.CrLf + "Steekproef: " + steekproef
            Case 1
                lbl_info_oef_resultaat.Content = "Soort oefening: training" + ControlChars.CrLf + "Fouten herhalen: " + fouten_herhalen + ControlChars.CrLf + "Bijde richtingen: " + bijde_richting + ControlChars.CrLf + "Op volgorde: " + op_volgorde + ControlChars.CrLf + "Steekproef: " + steekproef
            Case 2
                lbl_info_oef_resultaat.Content = "Soort oefening: meerkeuze" + ControlChars.CrLf + "Aantal keuzes: " + aantal_keuzes + ControlChars.CrLf + "Fouten herhalen: " + fouten_herhalen + ControlChars.CrLf + "Bijde richtingen: " + bijde_richting + ControlChars.CrLf + "Op volgorde: " + op_volgorde + ControlChars.CrLf + "Steekproef: " + steekproef
        End Select


        ' Moving to 1 and back to 0 forces a SelectionChanged even when 0 was already selected.
        ' This rebuilds the filtered list from the current mistake counts.
        Cbox_aantal_fouten_resultaat.SelectedIndex = 1
        Cbox_aantal_fouten_resultaat.SelectedIndex = 0


        Listview_alle_fouten_resultaat.Items.Clear()

        ' Adds every row with a non-zero Aantal_keer_fout. The rows themselves are added, not
        ' copies, so the results list shows their current values.
        For i As Integer = 0 To Listviewmodel_lijsten.RijCollectie.Count - 1
            If Listviewmodel_lijsten.RijCollectie.Item(i).Aantal_keer_fout <> 0 Then Listview_alle_fouten_resultaat.Items.Add(Listviewmodel_lijsten.RijCollectie.Item(i))
        Next

        ' When the first value of Gegevens_geopende_lijsten is above 1, more than one list is
        ' open. The title then shows the first name followed by "...".
        If Gegevens_geopende_lijsten(0, 0) > 1 Then
            lbl_titel_resultaat.Text = "Resultaat: " + Gegevens_geopende_lijsten(0, 1) + "..."
        Else
            lbl_titel_resultaat.Text = "Resultaat: " + Gegevens_geopende_lijsten(0, 1)
        End If

        weergeven_pagina(True, 7)
    End Sub

    Private Sub Listview_alle_fouten_resultaat_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Listview_alle_fouten_resultaat.SizeChanged

    End Sub

    Private Sub Listview_bepaalde_fouten_resultaat_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Listview_bepaalde_fouten_resultaat.SizeChanged

    End Sub

    ''' <summary>
    ''' Combo indexes 0 to 4 show rows with exactly index + 1 mistakes, and index 5 shows rows with
    ''' more than 5. For example, index 2 lists rows with 3 mistakes, and a row with 7 mistakes
    ''' appears only under index 5.
    ''' </summary>
    Private Sub Cbox_aantal_fouten_resultaat_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Cbox_aantal_fouten_resultaat.SelectionChanged
        Try
            Listview_bepaalde_fouten_resultaat.Items.Clear()

            For i As Integer = 0 To Listviewmodel_lijsten.RijCollectie.Count - 1
                If Cbox_aantal_fouten_resultaat.SelectedIndex = 5 Then
                    If Listviewmodel_lijsten.RijCollectie.Item(i).Aantal_keer_fout > 5 Then Listview_bepaalde_fouten_resultaat.Items.Add(Listviewmodel_lijsten.RijCollectie.Item(i))
                Else
                    If Listviewmodel_lijsten.RijCollectie.Item(i).Aantal_keer_fout = Cbox_aantal_fouten_resultaat.SelectedIndex + 1 Then Listview_bepaalde_fouten_resultaat.Items.Add(Listviewmodel_lijsten.RijCollectie.Item(i))
                End If
            Next
            If Listview_bepaalde_fouten_resultaat.Items.Count = 0 Then Listview_bepaalde_fouten_resultaat.Items.Add(New rij With {.Vraag = taal(222, -1)})

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The save name is "fouten " plus the chosen item's content. DirectCast requires the combo's
    ''' items to be ComboBoxItem objects.
    ''' </summary>
    Private Sub Btn_bepaalde_fouten_opslaan_resultaat_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn_bepaalde_fouten_opslaan_resultaat.Click
        Dim gekozen As ComboBoxItem
        gekozen = DirectCast(Cbox_aantal_fouten_resultaat.SelectedItem, ComboBoxItem)

        ' Passes "" as the second argument, as the all-mistakes save does.
        Lijst_opslaan("fouten " & gekozen.Content, "")
    End Sub

    Private Sub Btn_alle_fouten_opslaan_resultaat_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn_alle_fouten_opslaan_resultaat.Click
        Lijst_opslaan("fouten alles", "")
    End Sub

    ''' <summary>
    ''' Swaps question and answer in every row, then swaps the two column names. For example, names
    ''' "Nederlands" and "Engels" become "Engels" and "Nederlands", and the headers then read
    ''' "Engels:" and "Nederlands:".
    ''' </summary>
    Private Sub Btn_verwisselen_kollommen_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn_verwisselen_kollommen.Click
        Dim Vraag_tijdelijk As String
        Dim Antwoord_tijdelijk As String

        For i As Integer = 0 To Listviewmodel_lijsten.RijCollectie.Count - 1
            ' Both old values are read before either is written, so the second assignment does not
            ' copy the value just written back into itself.
            Vraag_tijdelijk = Listviewmodel_lijsten.RijCollectie.Item(i).Antwoord
            Antwoord_tijdelijk = Listviewmodel_lijsten.RijCollectie.Item(i).Vraag

            Listviewmodel_lijsten.RijCollectie.Item(i).Antwoord = Antwoord_tijdelijk
            Listviewmodel_lijsten.RijCollectie.Item(i).Vraag = Vraag_tijdelijk
        Next

        Vraag_tijdelijk = Listviewmodel_lijsten.Vraag
        Antwoord_tijdelijk = Listviewmodel_lijsten.Antwoord

        Listviewmodel_lijsten.Vraag = Antwoord_tijdelijk
        Listviewmodel_lijsten.Antwoord = Vraag_tijdelijk
        ' The header boxes are rebuilt from the swapped names with a trailing colon, so they stay
        ' in step with the model.
        txt_vraag_lijst_maken.Text = Listviewmodel_lijsten.Vraag + ":"
        txt_antwoord_lijst_maken.Text = Listviewmodel_lijsten.Antwoord + ":"
    End Sub

    ''' <summary>
    ''' Runs the same code as the converter button.
    ''' </summary>
    Private Sub btn_lijst_herstellen_opstartscherm_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btn_lijst_herstellen_opstartscherm.Click
        btn_lijsten_converteren_Click(sender, e)
    End Sub

    Private Sub Btn_sluiten_venster_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn_sluiten_venster.Click
        Close()

    End Sub

    ''' <summary>
    ''' Uses the same handler as the plain save button.
    ''' </summary>
    Private Sub Btn_opslaan_als_actieve_lijsten_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn_opslaan_als_actieve_lijsten.Click
        Btn_opslaan_actieve_lijsten_Click(sender, e)
    End Sub

    Private Sub Btn_sluiten_alle_venster_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Btn_sluiten_alle_venster.Click
        ' Closes only after the user answers Yes to the taal(249, -1) question with caption
        ' taal(12, -1). It then calls afsluiten_controleren with True.
        If MessageBox.Show(taal(249, -1), taal(12, -1), MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
            My.Application.afsluiten_controleren(True)
        End If

    End Sub

#End Region
End Class
