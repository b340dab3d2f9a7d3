' Grades answers for the multiple-choice and fill-in exercise modes, keeps each list row's mistake
' log and the shared counters up to date, and drives the hint buttons. In multiple choice, a
' choice index reaches controle_meerkeuze, which compares it with the correct index in
' gegevens_oef_actief(1, 0) and routes to juist_meerkeuze or fout_meerkeuze. In fill-in,
' bepalen_oef_invul loads the next row, and Enter or the check button sends the typed text to
' controleren_invul, which routes to juist_oef_invul or fout_oef_invul. All four grading routines
' update the row through Listviewmodel_lijsten.RijCollectie, call bepalen_punten, and then refresh
' the display. They share gegevens_oef_actief: (0, 0) is the current row index, (0, 1) is the
' direction "0" or "1", and (0, 2) counts rows answered right without an earlier mistake.
Imports System.Windows
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports System.Media
Imports System.Windows.Automation.Peers
Imports System.Windows.Automation.Provider
Imports System.Windows.Media.Effects
Imports System.Windows.Interop

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

#Region "Oefeningen/Examenmodus"

    ''' <summary>
    ''' Each handler passes its button number minus one as the index into Rbtn_keuze_oef_meerkeuze,
    ''' so keuze5 passes 4.
    ''' </summary>
    Private Sub Rbtn_keuze5_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Rbtn_keuze5_oef_meerkeuze.Checked
        Controle_meerkeuze(4)
    End Sub
    Private Sub Rbtn_keuze6_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Rbtn_keuze6_oef_meerkeuze.Checked
        Controle_meerkeuze(5)
    End Sub
    Private Sub Rbtn_keuze7_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Rbtn_keuze7_oef_meerkeuze.Checked
        Controle_meerkeuze(6)
    End Sub
    Private Sub Rbtn_keuze8_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Rbtn_keuze8_oef_meerkeuze.Checked
        Controle_meerkeuze(7)
    End Sub
    Private Sub Rbtn_keuze9_oef_meerkeuze_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Rbtn_keuze9_oef_meerkeuze.Checked
        Controle_meerkeuze(8)
    End Sub

    ''' <summary>
    ''' welke_Rbtn is a zero-based choice index, or -1 when the "Ik weet het niet" button was
    ''' pressed.
    ''' </summary>
    Sub controle_meerkeuze(ByVal welke_Rbtn As Integer)

        ' The correct choice's text is copied before grading, so the clipboard gets it whether the
        ' answer was right or wrong.
        If Me.RCheckbox_antwoord.IsChecked = True Then
            My.Computer.Clipboard.SetText(Me.Rbtn_keuze_oef_meerkeuze(Me.gegevens_oef_actief(1, 0)).Content)
        End If

        ' For -1 the fixed text "Ik weet het niet!" is recorded as the wrong answer, next to the
        ' correct button's content.
        If welke_Rbtn = -1 Then
            Me.fout_meerkeuze("Ik weet het niet!", Me.Rbtn_keuze_oef_meerkeuze(Me.gegevens_oef_actief(1, 0)).Content)
        ElseIf Me.gegevens_oef_actief(1, 0) = welke_Rbtn Then
            Me.juist_meerkeuze()
        Else
            ' Passes the chosen button's text and the correct button's text, in that order,
            ' because fout_meerkeuze takes the wrong answer first.
            Me.fout_meerkeuze(Me.Rbtn_keuze_oef_meerkeuze(welke_Rbtn).Content, Me.Rbtn_keuze_oef_meerkeuze(Me.gegevens_oef_actief(1, 0)).Content)
        End If
    End Sub

    ''' <summary>
    ''' Records a right answer, refreshes the display and moves on through
    ''' na_juist_of_fout_meerkeuze.
    ''' </summary>
    Sub juist_meerkeuze()

        If Me.extras_oefeningen(0) = True Then
            kindvriendelijke_versie_zeggen(True, -1)
        End If

        lbl_status.Foreground = System.Windows.Media.Brushes.Green

        ' A row whose log already starts with "$F" was missed earlier. It only gets "$J"
        ' prepended, so "$Fhond" becomes "$J$Fhond", and it does not count toward
        ' gegevens_oef_actief(0, 2).
        If Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten.StartsWith("$F") = True Then
            Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten = "$J" & Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten
        Else
            ' A first-try right answer replaces the log with "1" and raises the completed count.
            ' That count is compared with oef_nu_steekproef to end a sample.
            Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten = "1"
            Me.gegevens_oef_actief(0, 2) += 1
        End If

        weergeven_oefeningen_juist_fout_vul_in(, , "Juist!", 2)

        bepalen_punten(Me.gegevens_oef_actief(0, 0), False)
        na_juist_of_fout_meerkeuze()
    End Sub
    ''' <summary>
    ''' foute is the wrong answer given and juiste is the correct one. The wrong text is prepended
    ''' to the row's log after an "$F" marker.
    ''' </summary>
    Sub fout_meerkeuze(ByVal foute As String, ByVal juiste As String)

        If Me.extras_oefeningen(0) = True Then
            kindvriendelijke_versie_zeggen(False, -1)
        End If

        lbl_status.Foreground = System.Windows.Media.Brushes.Red
        Me.status_recetten(6000)
        lbl_status.Content = "Fout!"

        weergeven_oefeningen_juist_fout_vul_in(juiste, foute, "Fout!", 2)

        Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Aantal_keer_fout += 1

        ' reeds_fout is read before the new "$F" is prepended, so it reflects only earlier
        ' mistakes. With an empty log it is False and the log becomes "$Fkat". A second miss then
        ' sees True and the log becomes "$Fhond$Fkat".
        Dim reeds_fout As Boolean
        If Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten.StartsWith("$F") = True Then
            reeds_fout = True
        Else
            reeds_fout = False
        End If
        Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten = "$F" & foute & Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten

        bepalen_punten(Me.gegevens_oef_actief(0, 0), reeds_fout)
        Me.na_juist_of_fout_meerkeuze()
    End Sub

    ''' <summary>
    ''' The score labels are refreshed before the next question is chosen.
    ''' </summary>
    Sub na_juist_of_fout_meerkeuze()
        punten_weergeven_meerkeuze()
        bepalen_oef_meerkeuze()
    End Sub

    ''' <summary>
    ''' Fills the multiple-choice score labels from punten_oefeningen: 0 remaining, 1 done, 2 right,
    ''' 3 wrong, 4 score and 5 maximum. Slots 6 and 7 hold the repetition counts.
    ''' </summary>
    Sub punten_weergeven_meerkeuze()

#Region "Berekeningen"
        ' Without a sample, controleren_alle_oefeningen_gemaakt(2) is compared as text with
        ' "True", which shows 0 remaining. Any other result is used as the remaining count.
        If Me.oef_nu_steekproef = "-1" Then
            If controleren_alle_oefeningen_gemaakt(2).ToString = "True" Then
                punten_oefeningen(0) = 0
            Else
                punten_oefeningen(0) = controleren_alle_oefeningen_gemaakt(2)
            End If
        Else
            ' With a sample, remaining is the sample size minus the first-try right count. For
            ' example, a sample of 20 with 7 done gives 13.
            punten_oefeningen(0) = oef_nu_steekproef - gegevens_oef_actief(0, 2)
        End If
#End Region

        lb_al_meerkeuze.Content = "Al: " & punten_oefeningen(1)
        lbl_nog_meerkeuze.Content = "Nog: " & punten_oefeningen(0)

        ' The "(Herhaling: n)" suffix appears only when the repetition count is not zero.
        If punten_oefeningen(6) = 0 Then
            lbl_goed_meerkeuze.Content = "Juist: " & punten_oefeningen(2)
        Else
            lbl_goed_meerkeuze.Content = "Juist: " & punten_oefeningen(2) & " (Herhaling: " & punten_oefeningen(6) & ")"
        End If
        If punten_oefeningen(7) = 0 Then
            lbl_fout_meerkeuze.Content = "Fout: " & punten_oefeningen(3)
        Else
            lbl_fout_meerkeuze.Content = "Fout: " & punten_oefeningen(3) & " (Herhaling: " & punten_oefeningen(7) & ")"
        End If
        ' The score is rounded to one decimal, so 7.46 out of 10 shows as "7.5/10".
        lbl_status_meerkeuze.Content = Math.Round(punten_oefeningen(4), 1) & "/" & punten_oefeningen(5)


    End Sub

    ''' <summary>
    ''' Disables one random wrong choice that is still enabled. random_.Next(0, n) returns 0 through
    ''' n - 1, so only valid button indices are drawn.
    ''' </summary>
    Sub hint_weergeven_meerkeuze()

        Dim aantal_keer_teller As Integer
        Dim antw_niet_weer As Integer

        Do
            aantal_keer_teller += 1
            ' The counter is checked before each draw, so at most 999 draws happen. Running out is
            ' treated as every wrong choice already being disabled; for example, with 4 choices,
            ' correct index 2, and 0 and 1 already off, only 3 can be accepted.
            If aantal_keer_teller = 1000 Then
                lbl_status.Content = "U hebt alle hints gehad!"
                Me.status_recetten(4000)
                Exit Sub
            End If

            antw_niet_weer = random_.Next(0, Me.oef_nu_aantal_keuzes)
        Loop While antw_niet_weer = Me.gegevens_oef_actief(1, 0) Or Me.Rbtn_keuze_oef_meerkeuze(antw_niet_weer).IsEnabled = False

        Me.Rbtn_keuze_oef_meerkeuze(antw_niet_weer).IsEnabled = False
    End Sub

    Private Sub btn_hint_meerkeuze_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btn_hint_meerkeuze.Click
        Hint_weergeven_meerkeuze()
    End Sub
    Private Sub btn_ik_weet_het_niet_meerkeuze_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btn_ik_weet_het_niet_meerkeuze.Click
        Controle_meerkeuze(-1)
    End Sub

    ''' <summary>
    ''' Loads the next fill-in row, or shows the result page when bepalen_nieuwe_oefening returns
    ''' "gedaan". Hiding the hint panel first also restarts the growing hint in hint_weergeven.
    ''' </summary>
    Sub bepalen_oef_invul()

        Me.Scrl_hint_invul.Visibility = Visibility.Hidden

        Dim welke_oef As String = Me.bepalen_nieuwe_oefening(Me.welke_pagina_nu, Me.gegevens_oef_actief(0, 0), Me.oef_nu_manier, Me.oef_nu_fouten_herhalen)
        Dim Vraag_Of_Antw As String

        If welke_oef = "gedaan" Then
            ' The finished message depends on whether the first-try right count reached the sample
            ' size or the list simply ran out.
            If Me.gegevens_oef_actief(0, 2) = Me.oef_nu_steekproef Then
                lbl_status.Content = "U hebt " & Me.oef_nu_steekproef & " steekproeven gemaakt!"
                Me.lbl_vrg_oef_invul.Content = lbl_status.Content
            Else
                lbl_status.Content = "U hebt alle oefeningen gemaakt!"
                Me.lbl_vrg_oef_invul.Content = lbl_status.Content
            End If

            Dim aantal_keuzes As String = Me.oef_nu_aantal_keuzes
            Dim richting As String
            If Me.oef_nu_manier = -1 Then
                richting = "Ja"
            Else
                richting = "Nee"
            End If
            Dim steekproef_considereren As String
            If Me.oef_nu_steekproef = "-1" Then
                steekproef_considereren = "Niet actief"
            Else
                steekproef_considereren = Me.oef_nu_steekproef
            End If
            Dim foute_herhalen As String
            If Me.oef_nu_fouten_herhalen = "1" Then
                foute_herhalen = "Ja"
            Else
                foute_herhalen = "Nee"
            End If
            Dim spelfouten_herhalen As String
            If Me.oef_nu_spelfouten = "1" Then
                spelfouten_herhalen = "Ja"
            Else
                spelfouten_herhalen = "Nee"
            End If

            ' oef_nu_richting is 0 for Vraag to Antwoord, 1 for the reverse and 2 for random. The
            ' column headings of Listviewmodel_lijsten give the label text.
            Select Case Me.oef_nu_richting
                Case 0
                    Vraag_Of_Antw = Me.Listviewmodel_lijsten.Vraag & " > " & Me.Listviewmodel_lijsten.Antwoord
                Case 1
                    Vraag_Of_Antw = Me.Listviewmodel_lijsten.Antwoord & " > " & Me.Listviewmodel_lijsten.Vraag
                Case 2
                    Vraag_Of_Antw = "Willekeurig"
            End Select

            Me.resultaatpagina_laden(0, spelfouten_herhalen, foute_herhalen, Vraag_Of_Antw, richting, steekproef_considereren, aantal_keuzes, Me.punten_oefeningen(4), Me.punten_oefeningen(5))

            If Me.extras_oefeningen(0) = True Then
                Try
                    ' The percentage is the score over the maximum times 100, so 15 of 20 gives
                    ' 75. Any exception from this call is reported in a message box instead of
                    ' propagating.
                    kindvriendelijke_versie_zeggen(True, Me.punten_oefeningen(4) / Me.punten_oefeningen(5) * 100)
                Catch ex As Exception
                    MessageBox.Show("Onverwachte error bij kindvriendelijke versie!")
                End Try
            End If
        Else
            ' The returned value becomes the row index that every later grading and hint call
            ' reads.
            Me.gegevens_oef_actief(0, 0) = welke_oef

            Select Case Me.oef_nu_richting
                Case 0
                    Me.gegevens_oef_actief(0, 1) = "0"
                Case 1
                    Me.gegevens_oef_actief(0, 1) = "1"
                Case 2
                    Randomize()
                    ' In random mode each question draws 0 or 1, so the direction can change from
                    ' row to row.
                    Me.gegevens_oef_actief(0, 1) = random_.Next(0, 2)
            End Select

            ' Direction "0" shows Vraag and expects Antwoord; "1" is the reverse.
            ' controleren_invul and hint_weergeven read the same flag.
            If Me.gegevens_oef_actief(0, 1) = "0" Then
                Me.lbl_vrg_oef_invul.Content = Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Vraag
            Else
                Me.lbl_vrg_oef_invul.Content = Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Antwoord
            End If

            If Me.RCheckbox_vraag.IsChecked = True Then
                My.Computer.Clipboard.SetText(Me.lbl_vrg_oef_invul.Content)
            End If

            ' The prompt is set only when the status reads "Gereed", so a pending Juist or Fout
            ' message is not overwritten.
            If Me.lbl_status.Content = "Gereed" Then
                lbl_status.Content = "Vul in!"
                Me.status_recetten(3000)
            End If

            Me.txt_ant_oef_invul.Focus()
        End If
    End Sub
    ''' <summary>
    ''' On Enter, "h" or "hint" in any letter case asks for a hint instead of being graded. Any
    ''' other key brings back the "Vul in!" panel, so the last Juist or Fout panel disappears as
    ''' soon as typing starts.
    ''' </summary>
    Sub txt_ant_oef_invul_enter(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles txt_ant_oef_invul.KeyDown
        If e.Key = Input.Key.Enter Then
            If String.Compare(Me.txt_ant_oef_invul.Text, "h", True) = 0 Or String.Compare(txt_ant_oef_invul.Text, "hint", True) = 0 Then
                Me.hint_weergeven(1)
            Else
                controleren_invul()
            End If
        Else
            Me.weergeven_oefeningen_juist_fout_vul_in(, , "Vul in!", 1)
        End If
    End Sub
    Private Sub btn_hint_invul_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btn_hint_invul.Click
        Me.hint_weergeven(1)
    End Sub
    ''' <summary>
    ''' Compares the typed text with the expected column using plain string equality, with no
    ''' trimming. The expected text is copied first when RCheckbox_antwoord is ticked.
    ''' </summary>
    Sub controleren_invul()

        If Me.gegevens_oef_actief(0, 1) = "0" Then
            If Me.RCheckbox_antwoord.IsChecked = True Then
                My.Computer.Clipboard.SetText(Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Antwoord)
            End If
            If Me.txt_ant_oef_invul.Text = Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Antwoord Then
                juist_oef_invul()
            Else
                fout_oef_invul(Me.txt_ant_oef_invul.Text, Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Antwoord)
            End If
        Else
            If Me.RCheckbox_antwoord.IsChecked = True Then
                My.Computer.Clipboard.SetText(Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Vraag)
            End If
            If Me.txt_ant_oef_invul.Text = Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Vraag Then
                juist_oef_invul()
            Else
                fout_oef_invul(Me.txt_ant_oef_invul.Text, Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Vraag)
            End If
        End If
    End Sub
    Sub btn_controleren_invul_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btn_controleren_invul.Click
        controleren_invul()
    End Sub

    ''' <summary>
    ''' All three panels are hidden first so exactly one
    ''' state shows. For multiple choice the idle state is "Kies!", so passing "Vul in!" with
    ''' soort_oef 2 leaves all three hidden.
    ''' </summary>
    Sub weergeven_oefeningen_juist_fout_vul_in(Optional ByVal juiste As String = "", Optional ByVal foute As String = "", Optional ByVal wat As String = "Vul in!", Optional ByVal soort_oef As Integer = 1)

        ' Only the three panels of the given exercise type are hidden and shown. The other type's
        ' panels keep their state.
        Select Case soort_oef
            Case 1 'Invul
                Me.Grid_juist_fout_vul_in_invul.Visibility = Visibility.Hidden
                Me.Grid_fout_invul.Visibility = Visibility.Hidden
                Me.Grid_juist_invul.Visibility = Visibility.Hidden

                Select Case wat
                    Case "Vul in!"
                        Me.Grid_juist_fout_vul_in_invul.Visibility = Visibility.Visible
                    Case "Fout!"
                        Me.Grid_fout_invul.Visibility = Visibility.Visible
                        ' foute is the user's input and juiste the expected answer, although
                        ' callers pass juiste as the first argument.
                        Me.lbl_fout_ingevoerde_invul.Content = foute
                        Me.lbl_fout_juiste_invul.Content = juiste
                    Case "Juist!"
                        Me.Grid_juist_invul.Visibility = Visibility.Visible
                End Select
            Case 2 'Meerk
                Me.Grid_juist_fout_vul_in_meerkeuze.Visibility = Visibility.Hidden
                Me.Grid_fout_meerkeuze.Visibility = Visibility.Hidden
                Me.Grid_juist_meerkeuze.Visibility = Visibility.Hidden

                Select Case wat
                    Case "Kies!"
                        Me.Grid_juist_fout_vul_in_meerkeuze.Visibility = Visibility.Visible
                    Case "Fout!"
                        Me.Grid_fout_meerkeuze.Visibility = Visibility.Visible
                        Me.lbl_fout_ingevoerde_meerkeuze.Content = foute
                        Me.lbl_fout_juiste_meerkeuze.Content = juiste
                    Case "Juist!"
                        Me.Grid_juist_meerkeuze.Visibility = Visibility.Visible
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The fixed text goes through the normal check, so it is graded and logged like any other
    ''' wrong answer.
    ''' </summary>
    Private Sub btn_iwht_invul_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btn_iwht_invul.Click
        Me.txt_ant_oef_invul.Text = "Ik weet het niet!"
        controleren_invul()
    End Sub
    ''' <summary>
    ''' Follows the same logging rules as fout_meerkeuze, including reading reeds_fout before the
    ''' new "$F" entry is prepended.
    ''' </summary>
    Sub fout_oef_invul(ByVal wat_fout As String, Optional ByVal juiste As String = "")

        lbl_status.Foreground = System.Windows.Media.Brushes.Red
        Me.status_recetten(6000)
        lbl_status.Content = "Fout!"

        If Me.extras_oefeningen(0) = True Then
            kindvriendelijke_versie_zeggen(False, -1)
        End If

        weergeven_oefeningen_juist_fout_vul_in(juiste, wat_fout, "Fout!", 1)

        Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Aantal_keer_fout += 1
        Dim reeds_fout As Boolean
        If Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten.StartsWith("$F") = True Then
            reeds_fout = True
        Else
            reeds_fout = False
        End If
        Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten = "$F" & wat_fout & Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten

        bepalen_punten(Me.gegevens_oef_actief(0, 0), reeds_fout)
        na_juist_of_fout_invul()
    End Sub
    ''' <summary>
    ''' Follows the same log rules as juist_meerkeuze: "$J" is prepended after an earlier miss,
    ''' otherwise "1" plus one more in the completed count.
    ''' </summary>
    Sub juist_oef_invul()

        lbl_status.Foreground = System.Windows.Media.Brushes.Green

        If Me.extras_oefeningen(0) = True Then
            kindvriendelijke_versie_zeggen(True, -1)
        End If

        If Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten.StartsWith("$F") = True Then
            Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten = "$J" & Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten
        Else
            Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Gemaakte_fouten = "1"
            Me.gegevens_oef_actief(0, 2) += 1
        End If

        weergeven_oefeningen_juist_fout_vul_in(, , "Juist!", 1)

        bepalen_punten(Me.gegevens_oef_actief(0, 0), False)
        na_juist_of_fout_invul()
    End Sub

    ''' <summary>
    ''' soort_oef 1 is the fill-in panel and 3 is the training panel. The parameter is untyped, so
    ''' it takes an Object.
    ''' </summary>
    Sub hint_weergeven(ByVal soort_oef)

        Select Case soort_oef
            Case 1
                Dim hint As String = ""
                Dim hoeveel_weergeven As Integer = 1
                ' While the hint panel is visible, each call reveals one more character than is
                ' shown now. For the answer "huis" that gives "h", "hu", "hui", "huis", and then
                ' "huis" again, because Mid stops at the end of the string.
                If Me.Scrl_hint_invul.Visibility = Visibility.Visible Then
                    hint = Me.lbl_hint_invul.Content
                    hoeveel_weergeven = Len(hint) + 1
                Else
                    Me.Scrl_hint_invul.Visibility = Visibility.Visible
                End If

                ' A row with its own Hint text always shows that whole text, instead of a growing
                ' prefix of the expected answer.
                If Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Hint = "" Then
                    If Me.gegevens_oef_actief(0, 1) = "0" Then
                        hint = Mid(Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Antwoord, 1, hoeveel_weergeven)
                    Else
                        hint = Mid(Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Vraag, 1, hoeveel_weergeven)
                    End If
                Else
                    hint = Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Hint
                End If

                Me.lbl_hint_invul.Content = hint
                lbl_status.Content = "Hint: " & hint
                Me.status_recetten(2000)
                ' The box is cleared so the typed "h" or "hint" is not graded on the next Enter.
                Me.txt_ant_oef_invul.Text = ""
                Me.txt_ant_oef_invul.Focus()
            ' The training variant builds the hint the same way, but moves focus to the check
            ' button and leaves the text untouched.
            Case 3
                Dim hint As String = ""
                Dim hoeveel_weergeven As Integer = 1
                If Me.Scrl_hint_training.Visibility = Visibility.Visible Then
                    hint = Me.lbl_hint_training.Content
                    hoeveel_weergeven = Len(hint) + 1
                Else
                    Me.Scrl_hint_training.Visibility = Visibility.Visible
                End If

                If Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Hint = "" Then
                    If Me.gegevens_oef_actief(0, 1) = "0" Then
                        hint = Mid(Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Antwoord, 1, hoeveel_weergeven)
                    Else
                        hint = Mid(Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Vraag, 1, hoeveel_weergeven)
                    End If
                Else
                    hint = Me.Listviewmodel_lijsten.RijCollectie(Me.gegevens_oef_actief(0, 0)).Hint
                End If

                Me.lbl_hint_training.Content = hint
                lbl_status.Content = "Hint: " & hint
                Me.status_recetten(2000)
                Me.btn_controleren_training.Focus()
        End Select
    End Sub
#End Region

End Class
