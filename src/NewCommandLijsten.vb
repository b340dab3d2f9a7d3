' Command that adds a batch of blank rows to the Listviewmodel_lijsten it was built with.
' CanExecute always returns True and this class never raises CanExecuteChanged, so the command
' stays enabled.
Imports System.Windows.Input

Public Class NewCommandLijsten
    Implements ICommand
    Private Listviewmodel_lijsten As Listviewmodel_lijsten


    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        Listviewmodel_lijsten.NieuweRijToevoegen()
    End Sub

    Public Sub New(ByVal viewmodel As Listviewmodel_lijsten)
        Listviewmodel_lijsten = viewmodel
    End Sub
End Class
