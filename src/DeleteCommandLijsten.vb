Imports System.Windows.Input

''' <summary>
''' Command that removes the view model's selected row from its collection.
''' </summary>
Public Class DeleteCommandLijsten
    Implements ICommand
    ''' <summary>
    ''' The view model whose RijCollectie and Geselecteerde_rij Execute works on, set once in the
    ''' constructor.
    ''' </summary>
    Private Listviewmodel_lijsten As Listviewmodel_lijsten

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

    ''' <summary>
    ''' Always enabled, so CanExecuteChanged is never raised.
    ''' </summary>
    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    ''' <summary>
    ''' Removes whatever Geselecteerde_rij holds at call time, and the parameter is ignored. When it
    ''' holds Nothing or a row not in the list, Remove changes nothing.
    ''' </summary>
    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        Listviewmodel_lijsten.RijCollectie.Remove(Listviewmodel_lijsten.Geselecteerde_rij)
    End Sub

    Public Sub New(ByVal viewmodel As Listviewmodel_lijsten)
        Listviewmodel_lijsten = viewmodel
    End Sub
End Class
