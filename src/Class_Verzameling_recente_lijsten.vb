' Keeps an observable collection of Recente_lijst entries plus one selected entry for a view to
' bind to. AddNew_recent_bestand builds an entry from a name and a location and appends it, and
' the collection itself reports that addition. Replacing the whole collection or the selection
' raises PropertyChanged instead.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class Class_Verzameling_recente_lijsten
    Implements INotifyPropertyChanged

    Private _Verzameling_recente_lijsten As ObservableCollection(Of Recente_lijst)
    Public Property Verzameling_recente_lijsten As ObservableCollection(Of Recente_lijst)
        Get
            Return _Verzameling_recente_lijsten
        End Get

        Set(ByVal value As ObservableCollection(Of Recente_lijst))
            _Verzameling_recente_lijsten = value
            NotifyPropertyChanged("Verzameling_recente_lijsten")
        End Set
    End Property
    Private _Geselecteerde_recente_lijst As Recente_lijst
    Public Property Geselecteerde_recente_lijst As Recente_lijst
        Get
            Return _Geselecteerde_recente_lijst
        End Get
        Set(ByVal value As Recente_lijst)
            _Geselecteerde_recente_lijst = value
            NotifyPropertyChanged("Geselecteerde_recente_lijst")
        End Set
    End Property

    ''' <summary>
    ''' The collection is assigned through its property, so PropertyChanged fires. The selection
    ''' starts as Nothing by setting the field directly, so it raises no event.
    ''' </summary>
    Public Sub New()
        _Geselecteerde_recente_lijst = Nothing
        Verzameling_recente_lijsten = New ObservableCollection(Of Recente_lijst)
    End Sub
    ''' <summary>
    ''' Both arguments are optional, so a call with none appends an entry holding the literal texts
    ''' "Naam" and "Locatie". No check is made for a duplicate name or location.
    ''' </summary>
    Public Sub AddNew_recent_bestand(Optional ByVal naam As String = "Naam", Optional ByVal Locatie As String = "Locatie")
        Dim NewRecent As Recente_lijst
        NewRecent = New Recente_lijst
        NewRecent.Naam = naam
        NewRecent.Locatie = Locatie
        Verzameling_recente_lijsten.Add(NewRecent)

    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

End Class
