' Manages the program's windows of type MainWindow. At startup it creates and shows the first
' window, stores the command-line arguments, upgrades settings once, starts a one-second timer and
' runs a background worker whose completion prepares a hidden spare window. nieuw_venster shows
' the next window in the pool and grows the pool and the parallel vensters_opstart array when
' needed. The timer writes the running time into every visible window. afsluiten_controleren
' closes the program through a second background worker whose completion calls Shutdown.
Imports System.Windows
Imports System.Windows.Media.Animation

Partial Public Class Application

    Public naam_programma_titel As String = "Exa 13: "
    Public huidige_versie As String = "4.00, build 8"
    Public ReadOnly Property Info As New ApplicationServices.AssemblyInfo(Reflection.Assembly.GetExecutingAssembly())

    Dim venster_1 As Boolean = True
    Public tijd_opstart = TimeOfDay

    ''' <summary>
    ''' Starts with two slots. Slot 0 is filled at startup and slot 1 when bgw_opstarten completes;
    ''' the index scherm_nu is shared with vensters_opstart.
    ''' </summary>
    Public vensters_(1) As MainWindow
    Public vensters_opstart(5) As String
    Public venster_1_volledig_klaar As Boolean = False

    Public tijd_programma_gestart As Date
    Private Timer_programma As New System.Windows.Threading.DispatcherTimer
    ''' <summary>
    ''' The hours and minutes shown are remainders after the larger units are taken off. Example:
    ''' started 1 h 5 min 7 s ago gives 1 hour, 65 minutes and 3907 seconds, so the hours are 1-0=1,
    ''' the minutes 65-60=5 shown as "05", the seconds 3907-3900=7 shown as "07", and the text is
    ''' "1:05:07".
    ''' </summary>
    Public Sub timer_programma_tick()
        Try

            Dim tijd As String = ""
            Dim aantal_dagen As Long = DateDiff(DateInterval.Day, tijd_programma_gestart, Date.Now)
            Dim aantal_uren As Long = DateDiff(DateInterval.Hour, tijd_programma_gestart, Date.Now)
            Dim aantal_minuten As String = DateDiff(DateInterval.Minute, tijd_programma_gestart, Date.Now)
            Dim aantal_seconden As String = DateDiff(DateInterval.Second, tijd_programma_gestart, Date.Now)
            Dim minuten_str, seconden_str As String

            ' More than one day puts the count before the plural word (text 215). Exactly one day
            ' uses the singular text 216 on its own.
            If aantal_dagen > 1 Then
                tijd = aantal_dagen & My.Windows.MainWindow.taal(215, -1) 'dagen
            ElseIf aantal_dagen = 1 Then
                tijd = My.Windows.MainWindow.taal(216, -1) 'dag
            End If
            If aantal_uren >= 1 Then
                tijd &= aantal_uren - (aantal_dagen * 24) & ":"
            End If
            If aantal_minuten - (aantal_uren * 60) < 10 Then
                minuten_str = "0" & (aantal_minuten - (aantal_uren * 60)).ToString
            Else
                minuten_str = (aantal_minuten - (aantal_uren * 60)).ToString
            End If
            If aantal_seconden - (aantal_minuten * 60) < 10 Then
                seconden_str = "0" & (aantal_seconden - (aantal_minuten * 60)).ToString
            Else
                seconden_str = (aantal_seconden - (aantal_minuten * 60)).ToString
            End If
            tijd &= minuten_str & ":" & seconden_str

            For x As Integer = 0 To vensters_.Length - 1
                ' Each window has its own Try, so an entry that throws does not stop the other
                ' windows from being updated.
                Try
                    If vensters_(x).Visibility = Visibility.Visible Then 'Meerdere lijsten bijwerken
                        vensters_(x).lbl_prog_actief.Content = tijd
                    End If
                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Application_startup(sender As Object, e As System.Windows.StartupEventArgs) Handles Me.Startup

        ' Slot 0 exists before nieuw_venster runs, so that call can show it straight away.
        vensters_(0) = New MainWindow : vensters_(0).Visibility = Visibility.Visible

        If e.Args.Length > 0 Then
            For x As Integer = 0 To e.Args.Length - 1
                ' All arguments are joined into slot 0 with "$$$" between them, so the arguments a
                ' and b become "a$$$b".
                If x = 0 Then vensters_opstart(0) = e.Args(x) Else vensters_opstart(0) &= "$$$" & e.Args(x)
            Next
        Else
            vensters_opstart(0) = ""
        End If
        ' Setting_updaten makes Upgrade carry over earlier stored settings. It is cleared and
        ' saved so the upgrade runs only once.
        If My.Settings.Setting_updaten = True Then
            My.Settings.Upgrade()
            My.Settings.Setting_updaten = False
            My.Settings.info_weergegeven = True
            My.Settings.Save()
        End If
        My.Settings.huidige_versie = huidige_versie

        nieuw_venster()

        tijd_programma_gestart = Date.Now

        Timer_programma.Interval = TimeSpan.FromMilliseconds(1000)
        AddHandler Timer_programma.Tick, AddressOf timer_programma_tick
        Timer_programma.Start()

        ' RunWorkerCompleted is raised on the UI thread that started the worker, so creating a
        ' window there is allowed.
        bgw_opstarten.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' With aantal at zero it fills slots van to tot, both included; otherwise it fills slots 1 to
    ''' aantal. Existing entries in those slots are replaced.
    ''' </summary>
    Public Sub vensters_declaren(Optional ByVal aantal As Integer = 0, Optional ByVal van As Integer = 0, Optional ByVal tot As Integer = 0)

        If aantal = 0 Then
            For x = van To tot
                vensters_(x) = New MainWindow
                vensters_(x).Visibility = Visibility.Hidden
            Next
        Else
            For x = 1 To aantal
                vensters_(x) = New MainWindow
                vensters_(x).Visibility = Visibility.Hidden
            Next
        End If

    End Sub

    Private WithEvents bgw_opstarten As New System.ComponentModel.BackgroundWorker
    Public Sub bgw_opstarten_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_opstarten.DoWork

    End Sub
    Private Sub bgw_opstarten_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_opstarten.RunWorkerCompleted

        My.Application.vensters_declaren(1)

    End Sub

    Public scherm_nu As Integer = -1
    Public Sub nieuw_venster(Optional ByVal openen_bestand As String = "")
        ' It starts at -1, so the first call uses slot 0.
        scherm_nu += 1

        If venster_1 = True Then
            vensters_(0).WindowState = WindowState.Maximized
            vensters_(0).Visibility = Visibility.Visible
            vensters_(0).Show()

            venster_1 = False
        Else
            ' ReDim with an upper bound of Length+5 adds six slots. Example: a length of 2 becomes
            ' 8, and vensters_declaren fills the new slots 2 to 7.
            If scherm_nu >= vensters_.Length - 1 Then
                ReDim Preserve vensters_opstart(vensters_opstart.Length + (5))
                ReDim Preserve vensters_(vensters_.Length + (5))

                vensters_declaren(0, vensters_.Length - 6, vensters_.Length - 1)
            End If

            ' Preserve keeps every earlier window's entry, including the startup arguments in
            ' slot 0; only the current slot is then filled.
            ReDim Preserve vensters_opstart(scherm_nu)

            ' "nieuwelijst" asks for an empty list rather than naming a file; the window's
            ' inlezen_bestand_nieuw_venster starts that list when it loads.
            vensters_opstart(scherm_nu) = openen_bestand
            vensters_(scherm_nu).Visibility = Visibility.Visible

            ' The fade raises the opacity from 0 to 1 over one second. Show comes before Begin so
            ' the window is on screen while it fades in.
            If My.Settings.Animatie = True Then
                'animatie van vensters inladen

                Dim _VensterAnimatieBeginning As New DoubleAnimation()
                _VensterAnimatieBeginning.From = 0
                _VensterAnimatieBeginning.To = 1
                _VensterAnimatieBeginning.Duration = New Duration(TimeSpan.FromSeconds(1))
                _VensterAnimatieBeginning.AutoReverse = False

                Dim _VensterStoryBoard As New Storyboard()
                _VensterStoryBoard.Children.Add(_VensterAnimatieBeginning)

                Storyboard.SetTargetName(_VensterAnimatieBeginning, My.Application.vensters_(scherm_nu).Name)
                Storyboard.SetTargetProperty(_VensterAnimatieBeginning, New PropertyPath(UIElement.OpacityProperty))
                vensters_(scherm_nu).Show()
                _VensterStoryBoard.Begin(My.Application.vensters_(scherm_nu))
            Else
                vensters_(scherm_nu).Show()
            End If

        End If
        ' This check sits outside the If, so the first window also handles "nieuwelijst".
        If openen_bestand = "nieuwelijst" Then
            vensters_(scherm_nu).Gegevens_geopende_lijsten(2, 0) = "0"
            vensters_(scherm_nu).weergeven_pagina(False, "0")
        End If
    End Sub

    ''' <summary>
    ''' It returns while any window is still visible, unless zeker_afsluiten forces the close.
    ''' </summary>
    Public Sub afsluiten_controleren(Optional ByVal zeker_afsluiten As Boolean = False)
        Dim afsluiten As Boolean = True
        'controleren of deze alleen is
        For y = 0 To vensters_.Length - 1
            If vensters_(y).Visibility = Visibility.Visible Then
                afsluiten = False 'Niet afsluiten, programma staat nog open
                Exit For
            End If
        Next

        If afsluiten = False And zeker_afsluiten = False Then
            Exit Sub
        End If

        ' The IsBusy check stops a repeat call from starting the worker again while it is still
        ' running, which BackgroundWorker rejects with an exception.
        If bgw_aanmeldingen.IsBusy = False Then bgw_aanmeldingen.RunWorkerAsync()

        ' Each window gets text 218 added to its title and status label. Entries that throw are
        ' skipped.
        For y = 0 To vensters_.Length - 1
            Try
                vensters_(y).Title &= " - " & My.Windows.MainWindow.taal(218, -1)
                vensters_(y).lbl_status.Content = My.Windows.MainWindow.taal(218, -1)
            Catch ex As Exception

            End Try
        Next
    End Sub
    Private WithEvents bgw_aanmeldingen As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
    Private Sub bgw_aanmeldingen_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_aanmeldingen.RunWorkerCompleted
        ' Shutdown runs only when bgw_aanmeldingen completes, so the program does not close before
        ' that worker has finished.
        My.Application.Shutdown()
    End Sub

End Class
