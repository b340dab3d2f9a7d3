' Hides the startup window and, while the info_weergegeven setting is True, downloads a text file
' on a background worker to show once in a message box. DoWork writes the shared controle field
' and the completion handler reads it afterwards. Showing a message clears and saves the setting,
' so later startups skip the download.
Imports System.ComponentModel
Imports System.Windows
Class Opstartscherm
    Dim WithEvents bgw_info As New BackgroundWorker
    Public plaats_opslaan_tijdelijke_bestanden As String = My.Computer.FileSystem.SpecialDirectories.Temp & "/Examorgana 13"
    Dim plaats_opslaan_info_examorgana As String = plaats_opslaan_tijdelijke_bestanden & "/info_examorgana.txt"
    Dim plaats_downloaden_current_version_examorgana As String = "http://updates.example/Examorgana/Info/Info.txt"
    ''' <summary>
    ''' "False" marks "nothing to show" for both failure and empty text.
    ''' </summary>
    Dim controle As String = "False"

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.Visibility = Windows.Visibility.Collapsed
        Me.ShowInTaskbar = False
        If My.Settings.info_weergegeven = True Then
            bgw_info.RunWorkerAsync()
        End If
    End Sub

    Private Sub bgw_info_dowork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_info.DoWork
        Try
            ' A previous copy is deleted first because DownloadFile without overwrite throws if
            ' the target exists.
            If My.Computer.FileSystem.FileExists(plaats_opslaan_info_examorgana) Then My.Computer.FileSystem.DeleteFile(plaats_opslaan_info_examorgana)
            My.Computer.Network.DownloadFile(plaats_downloaden_current_version_examorgana, plaats_opslaan_info_examorgana)
            Dim laadstring As String = My.Computer.FileSystem.ReadAllText(plaats_opslaan_info_examorgana)
            If laadstring = "" Then
                controle = "False"
            Else
                controle = laadstring
            End If
        Catch
            controle = "False"
        End Try
    End Sub

    Private Sub bgw_info_completed(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_info.RunWorkerCompleted
        ' Downloaded text that is exactly "False" is also suppressed.
        If controle = "False" Then
            Me.Visibility = Windows.Visibility.Collapsed
        Else
            MessageBox.Show(controle, "Exa 13 info", MessageBoxButton.OK)
            My.Settings.info_weergegeven = False
            My.Settings.Save()
        End If
    End Sub

End Class
