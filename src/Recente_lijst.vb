' Name and location of one recently used list, as created by Class_Verzameling_recente_lijsten.
' Each setter stores the value and then raises PropertyChanged with the property's exact name so
' bound views refresh.
Imports System.ComponentModel

Public Class Recente_lijst
    Implements INotifyPropertyChanged

    Private _naam As String
    Public Property Naam As String
        Get
            Return _naam
        End Get
        Set(ByVal value As String)
            _naam = value
            NotifyPropertyChanged("Naam")
        End Set
    End Property
    Private _locatie As String
    Public Property Locatie As String
        Get
            Return _locatie
        End Get
        Set(ByVal value As String)
            _locatie = value
            NotifyPropertyChanged("Locatie")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The string passed in must match the property name, since bindings look the property up by
    ''' that text.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
End Class
