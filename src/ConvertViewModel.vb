Imports System.Collections.ObjectModel
Imports System.ComponentModel

''' <summary>
''' The files waiting in the converter.
''' </summary>
Public Class ConvertViewModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Assigned as ItemsSource of Listview_converteren. Because it is an ObservableCollection,
    ''' adding or removing entries updates that list without reassigning it.
    ''' </summary>
    Private _ConBestandCollectie As ObservableCollection(Of ConBestand)
    Public Property ConBestandCollectie As ObservableCollection(Of ConBestand)
        Get
            Return _ConBestandCollectie
        End Get
        Set(ByVal value As ObservableCollection(Of ConBestand))
            _ConBestandCollectie = value
            NotifyPropertyChanged("ConBestandCollectie")
        End Set
    End Property

    Public Sub New()
        ' Created here, so AddNewConbestand and the converter loop never find the collection
        ' unset.
        ConBestandCollectie = New ObservableCollection(Of ConBestand)
    End Sub

    ''' <summary>
    ''' Arguments are positional and their order differs from the property order, so callers must
    ''' keep locatie, naam_con and type in this sequence. All fields are set before Add, so the
    ''' entry appears in the bound list already filled. Fouten stays Nothing until the caller's
    ''' validation loop sets it.
    ''' </summary>
    Public Sub AddNewConbestand(ByVal naam As String, ByVal locatie As String, ByVal naam_con As String, ByVal type As String, ByVal type_con As String, ByVal locatie_con As String, ByVal vervangen As String)
        Dim NewBestand As New ConBestand
        NewBestand.Naam = naam
        NewBestand.Locatie = locatie
        NewBestand.Naam_con = naam_con
        NewBestand.Type = type
        NewBestand.Type_con = type_con
        NewBestand.Locatie_con = locatie_con
        NewBestand.Vervangen = vervangen
        ConBestandCollectie.Add(NewBestand)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
End Class
