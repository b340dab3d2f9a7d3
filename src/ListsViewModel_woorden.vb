' Holds an observable list of tekst items and the selected one, and keeps each item's Rangnummer
' equal to its 1-based position. Any change to the list fires CollectionChanged, and the
' WithEvents field routes it to tekstcollectie_items_veranderd, which renumbers every item.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Linq
Imports System.Windows

Public Class Listsviewmodel_woorden
    Implements INotifyPropertyChanged
    Public Sub tekstcollectie_items_veranderd() Handles _collectie.CollectionChanged
        rangnummers()
    End Sub
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new collection through tekstCollectie moves the
    ''' handler to that collection, so renumbering follows whichever list is current.
    ''' </summary>
    Private WithEvents _collectie As ObservableCollection(Of tekst)
    Public Property tekstCollectie As ObservableCollection(Of tekst)
        Get
            Return _collectie
        End Get
        Set(value As ObservableCollection(Of tekst))
            _collectie = value
            NotifyPropertyChanged("tekstCollectie")
        End Set
    End Property

    Private _geselecteerde_tekst As tekst
    Public Property Geselecteerde_tekst As tekst
        Get
            Return _geselecteerde_tekst
        End Get
        Set(value As tekst)
            _geselecteerde_tekst = value
            NotifyPropertyChanged("Geselecteerde_tekst")
        End Set
    End Property
    Private _vorige_count As Integer
    Public Sub New()
        _geselecteerde_tekst = Nothing
        tekstCollectie = New ObservableCollection(Of tekst)
    End Sub

    ''' <summary>
    ''' Walks the whole list on every call. For example, after the first of three items is removed,
    ''' the remaining two become 1 and 2.
    ''' </summary>
    Public Sub rangnummers()
        For i As Integer = 0 To tekstCollectie.Count - 1 Step 1
            tekstCollectie(i).Rangnummer = i + 1
        Next
    End Sub


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
End Class
