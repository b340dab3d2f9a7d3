' Keeps score for the invul and training exercise pages of the main window and drives the training
' cycle. Each row's Gemaakte_fouten string holds its state: empty for a row not yet answered, "1"
' for correct the first time, a chain of "$F"+text pieces for failures, and "$J" put in front once
' a failed row is later answered correctly. In training, bepalen_oef_training picks and shows a
' row and antwoord_weergeven_training reveals the other side. Then juist_training or fout_training
' rewrites the state string, calls bepalen_punten and loops back through
' na_juist_of_fout_training. Tallies are shared in punten_oefeningen; the current row index, the
' shown direction and the count of first-time-correct rows sit in gegevens_oef_actief(0, 0..2).
Imports Microsoft.Windows.Controls.Ribbon
Partial Public Class MainWindow
    Inherits RibbonWindow

    ''' <summary>
    ''' Updates the tallies from the state string the caller has just written. Slot 0 is remaining,
    ''' 1 answered, 2 first-time correct, 3 first failures, 4 earned score, 5 maximum score, 6
    ''' correct after failing, 7 repeated failures.
    ''' </summary>
    Public Sub bepalen_punten(welke_oef As Integer, Optional herhaling_fout As Boolean = False)
        ' A leading "$F" means the latest answer on this row was wrong.
        If Listviewmodel_lijsten.RijCollectie(welke_oef).Gemaakte_fouten.StartsWith("$F") Then
            ' A repeated failure only counts in slot 7, so the maximum and the first-failure count
            ' rise once per row.
            If herhaling_fout Then
                punten_oefeningen(7) += 1
            Else
                ' A first failure still raises the maximum (slot 5) by one but earns nothing, so
                ' it lowers the percentage.
                punten_oefeningen(5) += 1
                punten_oefeningen(3) += 1
            End If
        ElseIf Listviewmodel_lijsten.RijCollectie(welke_oef).Gemaakte_fouten = "1" Then
            ' Full point on a first-time correct answer, and the maximum grows by the same one
            ' point.
            punten_oefeningen(2) += 1 'JUIST BEANTWOORD'
            punten_oefeningen(4) += 1
            punten_oefeningen(5) += 1

        ElseIf Listviewmodel_lijsten.RijCollectie(welke_oef).Gemaakte_fouten.StartsWith("$J") Then
            ' Slot 5 is not raised here because it already grew when this row first failed.
            punten_oefeningen(6) += 1 'JUIST NA FOUT(EN)'
            ' The pieces are the "$J" head plus one per failure, e.g. "$J$FFout$FFout" splits into
            ' three parts.
            Dim array() As String = Split(Listviewmodel_lijsten.RijCollectie(welke_oef).Gemaakte_fouten, "$F")
            ' Partial credit shrinks with the number of failures: one failure gives 1/2, two
            ' failures give 1/3 of a point.
            punten_oefeningen(4) += 1 / array.Length

        End If
        ' Raised on every call, whatever branch ran, so it counts all answers, repeats included.
        punten_oefeningen(1) += 1 'AL (und daher 0 Nog) ANTWOORDEN

        percentage_weergeven()
    End Sub
    ''' <summary>
    ''' Zeroes slots van through tot inclusive and refreshes the invul labels right away.
    ''' </summary>
    Public Sub resetten_punten_oef(van As Integer, tot As Integer)
        For teller4 As Integer = van To tot
            punten_oefeningen(teller4) = 0
        Next
        punten_weergeven_invul()
    End Sub

#Region "invullen"
    ''' <summary>
    ''' Refreshes the invul labels, clears the answer box and moves to the next invul exercise.
    ''' </summary>
    Public Sub na_juist_of_fout_invul()
        punten_weergeven_invul()
        txt_ant_oef_invul.Text = ""
        bepalen_oef_invul()
    End Sub

    Public Sub punten_weergeven_invul()
        ' "-1" means no sample size is set, so the remaining count comes from scanning the rows.
        If oef_nu_steekproef = "-1" Then
            ' The scan returns the string "True" when nothing is left, so the text is compared to
            ' avoid converting it to a number.
            If controleren_alle_oefeningen_gemaakt(1).ToString = "True" Then
                punten_oefeningen(0) = 0
            Else
                punten_oefeningen(0) = CType(controleren_alle_oefeningen_gemaakt(1), Double)
            End If
        Else
            ' With a sample size set, remaining is the sample minus the rows answered right the
            ' first time, e.g. 10 - 3 = 7.
            punten_oefeningen(0) = oef_nu_steekproef - gegevens_oef_actief(0, 2)
        End If
        lb_al_invul.Content = "Al: " & (punten_oefeningen(1))
        lbl_nog_invul.Content = "Nog: " & (punten_oefeningen(0))
        If punten_oefeningen(6) = 0 Then
            lbl_goed_invul.Content = "Juist: " & (punten_oefeningen(2))
        Else
            lbl_goed_invul.Content = "Juist: " & (punten_oefeningen(2)) & " (Herhaling: " & (punten_oefeningen(6)) & ")"
        End If
        If punten_oefeningen(7) = 0 Then
            lbl_fout_invul.Content = "Fout: " & (punten_oefeningen(3))
        Else
            lbl_fout_invul.Content = "Fout: " & (punten_oefeningen(3)) & " (Herhaling: " & (punten_oefeningen(7)) & ")"
        End If
        ' The score is rounded to one decimal for display, e.g. 2.8333 over 4 shows as "2.8/4".
        lbl_status_invul.Content = Math.Round(punten_oefeningen(4), 1) & "/" & punten_oefeningen(5)

    End Sub
#End Region
#Region "percentage_weergeven"
    Public Sub percentage_weergeven()
        'From decimal to procentage '
        Dim result As Double
        ' Guards the division before any answer is counted, so a fresh session shows 0%.
        If punten_oefeningen(1) = 0 Then
            result = 0
        Else
            ' Earned over maximum as a percentage, e.g. 2.5 / 4 * 100 = 62.5, which falls in the
            ' yellow band below.
            result = punten_oefeningen(4) / punten_oefeningen(5) * 100
        End If
        PB_percentage.Value = Math.Round(result, 2)

        ' A value of exactly 50 counts with the upper half, so it shows yellow.
        Select Case PB_percentage.Value
            ' Below 50 has three bands: above 25 is orange, exactly 0 is hidden (transparent) and
            ' anything else up to 25 is red.
            Case Is < 50
                If PB_percentage.Value > 25 Then
                    PB_percentage.Foreground = System.Windows.Media.Brushes.Orange
                    PB_percentage.Background = System.Windows.Media.Brushes.Orange
                ElseIf PB_percentage.Value = 0 Then
                    PB_percentage.Foreground = System.Windows.Media.Brushes.Transparent
                    PB_percentage.Background = System.Windows.Media.Brushes.Transparent
                Else
                    PB_percentage.Foreground = System.Windows.Media.Brushes.Red
                    PB_percentage.Background = System.Windows.Media.Brushes.Red
                End If
                ' The taskbar shows the error state for every value under 50, zero included. Any
                ' exception from the taskbar call is swallowed so the on-screen bar still updates.
                Try
                    Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Error, Me)
                Catch ex As Exception


                End Try
            Case Is >= 50
                ' Above 75 is green with the normal taskbar state; 50 up to 75 is yellow with the
                ' paused state.
                If PB_percentage.Value > 75 Then
                    PB_percentage.Foreground = System.Windows.Media.Brushes.LimeGreen
                    PB_percentage.Background = System.Windows.Media.Brushes.LimeGreen
                    Try
                        Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Normal, Me)
                    Catch ex As Exception


                    End Try
                Else
                    PB_percentage.Foreground = System.Windows.Media.Brushes.Yellow
                    PB_percentage.Background = System.Windows.Media.Brushes.Yellow
                    Try
                        Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Paused, Me)
                    Catch ex As Exception


                    End Try
                End If
        End Select
        ' The label shows the same two-decimal value as the bar, e.g. "62.5%".
        Lbl_Persentage_oefeningen.Content = PB_percentage.Value & "%"
        Try
            ' Taskbar progress is the percentage out of 100; any failure is ignored like the state
            ' calls above.
            Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressValue(PB_percentage.Value, 100, Me)
        Catch ex As Exception


        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns a row index, or the string "gedaan" when the session is over. Page types other than
    ''' 1, 2 and 3 leave the function with no value. The loop keeps drawing candidates until an
    ''' eligible row turns up or the finish test passes.
    ''' </summary>
    Public Function bepalen_nieuwe_oefening(soort_oef As Integer, vorige_oef As Integer, op_volgorde As String, fouten_herhalen As String)
        If soort_oef = 1 Or soort_oef = 2 Or soort_oef = 3 Then
            Dim Nieuwe_oefening As String
            Dim temp_nieuwe_waarde As Integer = vorige_oef
            Do While True
                ' "0" walks the rows in order starting after the previous one; any other value
                ' draws a random index.
                If op_volgorde = 0 Then
                    temp_nieuwe_waarde += 1
                    ' Wraps around past the last row, e.g. previous 4 in a 5-row list gives 5,
                    ' which becomes 0.
                    If temp_nieuwe_waarde > Listviewmodel_lijsten.RijCollectie.Count - 1 Then
                        temp_nieuwe_waarde = 0
                    End If
                Else
                    Randomize()
                    ' Next's upper bound is exclusive, so the draw covers every valid row index.
                    temp_nieuwe_waarde = random_.Next(0, Listviewmodel_lijsten.RijCollectie.Count)
                End If
                ' Checked on every pass. The session ends when no eligible row is left or, with a
                ' sample set, when the first-time-correct count has reached it.
                If controleren_alle_oefeningen_gemaakt(1).ToString = "True" Or (gegevens_oef_actief(0, 2) >= oef_nu_steekproef And oef_nu_steekproef <> "-1") Then
                    Nieuwe_oefening = "gedaan"
                    Exit Do
                ElseIf Listviewmodel_lijsten.RijCollectie(temp_nieuwe_waarde).Gebruiken Then
                    ' A row with no state yet is always eligible.
                    If Listviewmodel_lijsten.RijCollectie(temp_nieuwe_waarde).Gemaakte_fouten = "" Then
                        Nieuwe_oefening = temp_nieuwe_waarde
                        Exit Do
                    ElseIf fouten_herhalen = "1" And Listviewmodel_lijsten.RijCollectie(temp_nieuwe_waarde).Gemaakte_fouten.StartsWith("$F") Then
                        Nieuwe_oefening = temp_nieuwe_waarde
                        Exit Do
                    End If
                Else
                    ' Unused rows are skipped. Used but ineligible rows also fall through to the
                    ' next pass.
                    Continue Do
                End If
            Loop
            bepalen_nieuwe_oefening = Nieuwe_oefening
        Else
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Counts the rows still open: rows in use that are blank, or that start with "$F" while
    ''' repeating mistakes is on. Returns the string "True" when that count is zero, otherwise the
    ''' count as a number.
    ''' </summary>
    Public Function controleren_alle_oefeningen_gemaakt(welke_oef As Integer)
        Dim nummer_blanco_oef As Integer = 0
        For teller As Integer = 0 To Listviewmodel_lijsten.RijCollectie.Count - 1
            If Listviewmodel_lijsten.RijCollectie(teller).Gebruiken = True Then
                If Listviewmodel_lijsten.RijCollectie(teller).Gemaakte_fouten = "" Then
                    nummer_blanco_oef += 1
                Else
                    ' All three cases test the same condition, so the argument value does not
                    ' change the result.
                    Select Case welke_oef
                        Case 1
                            If oef_nu_fouten_herhalen And Listviewmodel_lijsten.RijCollectie(teller).Gemaakte_fouten.StartsWith("$F") Then
                                nummer_blanco_oef += 1
                            End If
                        Case 2
                            If oef_nu_fouten_herhalen And Listviewmodel_lijsten.RijCollectie(teller).Gemaakte_fouten.StartsWith("$F") Then
                                nummer_blanco_oef += 1
                            End If
                        Case 3
                            If oef_nu_fouten_herhalen And Listviewmodel_lijsten.RijCollectie(teller).Gemaakte_fouten.StartsWith("$F") Then
                                nummer_blanco_oef += 1
                            End If
                    End Select
                End If
            Else
                Continue For
            End If
        Next
        If nummer_blanco_oef = 0 Then
            Return "True"
        Else
            Return nummer_blanco_oef
        End If
    End Function
#Region "training"

    ''' <summary>
    ''' Resets the training panel to its question state, then either shows the next row or, when the
    ''' session is over, shows the summary page.
    ''' </summary>
    Public Sub bepalen_oef_training()
        stpnl_knop_controleren_training.Visibility = Visibility.Visible
        stpnl_knoppen_juist_fout_training.Visibility = Visibility.Hidden
        Scrl_hint_training.Visibility = Visibility.Hidden
        btn_iwht_training.Visibility = Windows.Visibility.Visible
        btn_hint_training.Visibility = Windows.Visibility.Visible
        lbl_info_training.Content = "Los op!"
        ' Passes the current row as the start point, so sequential order continues from it.
        Dim Nieuwe_oef As String = bepalen_nieuwe_oefening(welke_pagina_nu, gegevens_oef_actief(0, 0), oef_nu_manier, oef_nu_fouten_herhalen)
        If Nieuwe_oef = "gedaan" Then
            ' Tells apart a completed sample from a list that simply ran out of open rows.
            If gegevens_oef_actief(0, 2) = oef_nu_steekproef Then
                lbl_status.Content = "U hebt " & oef_nu_steekproef & " steekproeven gemaakt!"
                lbl_vrg_oef_training.Content = lbl_status.Content
            Else
                lbl_status.Content = "U hebt alle oefeningen gemaakt!"
                lbl_vrg_oef_training.Content = lbl_status.Content
            End If
            Dim aantal_keuzes As String = oef_nu_aantal_keuzes
            Dim oefeningmanier As String
            ' Turns the settings into the "Ja"/"Nee" and text values shown on the summary page.
            If oef_nu_manier = -1 Then
                oefeningmanier = "Ja"
            Else
                oefeningmanier = "Nee"
            End If
            Dim oefeningsteekproef As String
            If oef_nu_steekproef = "-1" Then
                oefeningsteekproef = "Niet actief"
            Else
                oefeningsteekproef = oef_nu_steekproef
            End If
            Dim herhaling_fouten As String
            If oef_nu_fouten_herhalen = "1" Then
                herhaling_fouten = "Ja"
            Else
                herhaling_fouten = "Nee"
            End If
            Dim spelfouten_tolereren As String
            If oef_nu_spelfouten = "1" Then
                spelfouten_tolereren = "Ja"
            Else
                spelfouten_tolereren = "Nee"
            End If
            Dim beginwaarde_training As String
            Select Case oef_nu_richting
                Case 0
                    beginwaarde_training = (Listviewmodel_lijsten.Vraag & " > " & Listviewmodel_lijsten.Antwoord)
                Case 1
                    beginwaarde_training = (Listviewmodel_lijsten.Antwoord & " > " & Listviewmodel_lijsten.Vraag)
                Case 2
                    beginwaarde_training = ("Willekeurig")
            End Select
            'show all values in list (purpose: overleg with teacher)'
            resultaatpagina_laden(1, spelfouten_tolereren, herhaling_fouten, beginwaarde_training, oefeningmanier, oefeningsteekproef, aantal_keuzes, punten_oefeningen(4), punten_oefeningen(5))
            If extras_oefeningen(0) = True Then
                Try
                    ' The final percentage is handed over as a whole number. Any error there only
                    ' raises a message box, so the summary page stays up.
                    kindvriendelijke_versie_zeggen(True, CInt(punten_oefeningen(4) / punten_oefeningen(5) * 100))
                Catch ex As Exception

                    MessageBox.Show("Onverwachte error bij kindvriendelijke versie!")

                End Try
            End If
        Else
            ' Stores the picked index for the reveal and the juist/fout handlers that follow.
            gegevens_oef_actief(0, 0) = Nieuwe_oef
            Select Case oef_nu_richting
                Case 0
                    ' Direction is kept as text: "0" asks Vraag and expects Antwoord, "1" is the
                    ' reverse.
                    gegevens_oef_actief(0, 1) = "0"
                Case 1
                    gegevens_oef_actief(0, 1) = "1"
                Case 2
                    ' Mode 2 picks 0 or 1 per question, since Next excludes its upper bound.
                    Randomize()
                    gegevens_oef_actief(0, 1) = random_.Next(0, 2)
            End Select
            If gegevens_oef_actief(0, 1) = "0" Then
                lbl_vrg_oef_training.Content = Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Vraag
            Else
                lbl_vrg_oef_training.Content = Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Antwoord
            End If
            ' Copies the question to the clipboard when that ribbon option is checked.
            If RCheckbox_vraag.IsChecked() = True Then
                My.Computer.Clipboard.SetText(lbl_vrg_oef_training.Content)
            End If
            ' A "Gereed" status is replaced by the prompt; status_recetten gets 3000 here and 6000
            ' after a wrong answer.
            If lbl_status.Content = "Gereed" Then
                lbl_status.Content = "Los op!"
                status_recetten(3000)
            End If
            btn_controleren_training.Focus()
            ' Hides the answer until the check button reveals it.
            lbl_ant_oef_training.Content = "???"
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Shows the side opposite the one asked, based on the stored direction, then swaps the check
    ''' button for the juist/fout buttons.
    ''' </summary>
    Public Sub antwoord_weergeven_training()

        If gegevens_oef_actief(0, 1) = "0" Then
            lbl_ant_oef_training.Content = Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Antwoord
        Else
            lbl_ant_oef_training.Content = Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Vraag
        End If


        If RCheckbox_antwoord.IsChecked() = True Then
            My.Computer.Clipboard.SetText(lbl_ant_oef_training.Content)
        End If
        stpnl_knop_controleren_training.Visibility = Visibility.Hidden
        stpnl_knoppen_juist_fout_training.Visibility = Visibility.Visible
        btn_iwht_training.Visibility = Windows.Visibility.Hidden
        btn_hint_training.Visibility = Windows.Visibility.Hidden
        lbl_info_training.Content = "Was deze oefening juist of fout?"

    End Sub
    ''' <summary>
    ''' Marks the current row correct and scores it before moving on.
    ''' </summary>
    Public Sub juist_training()
        If extras_oefeningen(0) = True Then
            kindvriendelijke_versie_zeggen(True, -1)
        End If
        lbl_status.Foreground = Windows.Media.Brushes.Green
        ' A previously failed row gets "$J" in front of its failure chain instead of being
        ' overwritten, so bepalen_punten can still count its failures.
        If Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Gemaakte_fouten.StartsWith("$F") = True Then
            Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Gemaakte_fouten = "$J" & Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Gemaakte_fouten
        Else
            Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Gemaakte_fouten = "1"
            ' Only first-time correct rows raise the counter that a sample size is measured
            ' against.
            gegevens_oef_actief(0, 2) += 1
        End If
        lbl_info_training.Content = "Los op!"
        bepalen_punten(gegevens_oef_actief(0, 0))
        na_juist_of_fout_training()
    End Sub
    ''' <summary>
    ''' Fout is both the status text and the text stored after the "$F" marker.
    ''' </summary>
    Public Sub fout_training(Fout)
        If extras_oefeningen(0) = True Then
            kindvriendelijke_versie_zeggen(False)
        End If
        Dim Herhaling_fout As Boolean
        lbl_status.Foreground = Windows.Media.Brushes.Red
        status_recetten(6000)
        lbl_status.Content = Fout
        With Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0))
            ' Raises the row's running failure count, separate from the state string.
            .Aantal_keer_fout = .Aantal_keer_fout + 1
        End With
        ' The failure is a repeat when the row already starts with "$F", before the new marker is
        ' added.
        If Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Gemaakte_fouten.StartsWith("$F") Then
            Herhaling_fout = True
        Else
            Herhaling_fout = False
        End If
        ' Newest failure goes first, e.g. "" becomes "$FFout" and then "$FIk weet het
        ' niet!$FFout".
        Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Gemaakte_fouten = "$F" & Fout & Listviewmodel_lijsten.RijCollectie(gegevens_oef_actief(0, 0)).Gemaakte_fouten
        bepalen_punten(gegevens_oef_actief(0, 0), Herhaling_fout)
        na_juist_of_fout_training()
    End Sub

    ''' <summary>
    ''' Order matters: the labels and bar are refreshed before bepalen_oef_training may switch to
    ''' the summary page.
    ''' </summary>
    Public Sub na_juist_of_fout_training()
        punten_weergeven_training()
        percentage_weergeven()
        bepalen_oef_training()
    End Sub
    Public Sub punten_weergeven_training()
        If oef_nu_steekproef = "-1" Then
            ' Same remaining count logic as the invul page; the argument does not change the
            ' count.
            If controleren_alle_oefeningen_gemaakt(3).ToString = "True" Then
                punten_oefeningen(0) = 0
            Else
                punten_oefeningen(0) = CType(controleren_alle_oefeningen_gemaakt(3), Double)
            End If
        Else
            ' With a sample set, remaining is the sample size minus the first-time-correct count.
            punten_oefeningen(0) = oef_nu_steekproef - gegevens_oef_actief(0, 2)
        End If
        lbl_al_training.Content = "Al: " & (punten_oefeningen(1))
        lbl_nog_training.Content = "Nog: " & (punten_oefeningen(0))
        If punten_oefeningen(6) = 0 Then
            lbl_goed_training.Content = "Juist: " & (punten_oefeningen(2))
        Else
            lbl_goed_training.Content = "Juist: " & (punten_oefeningen(2)) & " (Herhaling: " & (punten_oefeningen(6)) & ")"
        End If
        If punten_oefeningen(7) = 0 Then
            lbl_fout_training.Content = "Fout: " & (punten_oefeningen(3))
        Else
            lbl_fout_training.Content = "Fout: " & (punten_oefeningen(3)) & " (Herhaling: " & (punten_oefeningen(7)) & ")"
        End If
        lbl_status_training.Content = Math.Round(punten_oefeningen(4), 1) & "/" & punten_oefeningen(5)
    End Sub

    Private Sub btn_controleren_training_Click(sender As Object, e As RoutedEventArgs) Handles btn_controleren_training.Click
        antwoord_weergeven_training()
    End Sub
    Private Sub btn_juist_training_Click(sender As Object, e As RoutedEventArgs) Handles btn_juist_training.Click
        juist_training()
    End Sub
    Private Sub btn_fout_training_Click(sender As Object, e As RoutedEventArgs) Handles btn_fout_training.Click
        ' A plain wrong answer stores "Fout" as its failure text.
        fout_training("Fout")
    End Sub
    Private Sub btn_hint_training_Click(sender As Object, e As RoutedEventArgs) Handles btn_hint_training.Click
        hint_weergeven(3)
    End Sub
    Private Sub btn_iwht_training_Click(sender As Object, e As RoutedEventArgs) Handles btn_iwht_training.Click
        fout_training("Ik weet het niet!")
    End Sub

#Region "updates"

    Private Sub Btn_updates_Click(sender As Object, e As RoutedEventArgs) Handles Btn_updates.Click
        update_zichtbaar_maken_()
    End Sub
    ''' <summary>
    ''' With zelfde set, both labels show the given version; otherwise the current label shows
    ''' My.Application.huidige_versie.
    ''' </summary>
    Public Sub gegevens_laden_examorgana(nieuwste_versie As String, Optional zelfde As Boolean = False)
        If zelfde = True Then
            lbl_huidige_versie_examorgana.Content = nieuwste_versie
            lbl_nieuwste_versie_examorgana.Content = nieuwste_versie
        Else
            lbl_huidige_versie_examorgana.Content = My.Application.huidige_versie
            lbl_nieuwste_versie_examorgana.Content = nieuwste_versie

        End If
    End Sub
#End Region
End Class
