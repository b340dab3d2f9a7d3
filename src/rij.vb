Imports System.ComponentModel

''' <summary>
''' One row of the drill list in Listviewmodel_lijsten: question, answer, hint, alternative answers
''' (one a line) and what the exercises keep of it.
''' </summary>
Public Class rij
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Each setter below stores its value and then raises PropertyChanged with the property's name,
    ''' even when the new value equals the old one, so bound WPF controls refresh on every
    ''' assignment.
    ''' </summary>
    Private _rangnummer As Integer
    Public Property Rangnummer As Integer
        Get
            Return _rangnummer
        End Get
        Set(ByVal value As Integer)
            _rangnummer = value
            ' The name string must match the property name exactly; a misspelt name leaves
            ' bindings on Rangnummer showing the old value.
            NotifyPropertyChanged("Rangnummer")
        End Set
    End Property
    Private _gebruiken As Boolean
    Public Property Gebruiken As Boolean
        Get
            Return _gebruiken
        End Get
        Set(ByVal value As Boolean)
            _gebruiken = value
            NotifyPropertyChanged("Gebruiken")
        End Set
    End Property
    Private _vraag As String
    Public Property Vraag As String
        Get
            Return _vraag
        End Get
        Set(ByVal value As String)
            _vraag = value
            NotifyPropertyChanged("Vraag")
        End Set
    End Property
    Private _antwoord As String
    Public Property Antwoord As String
        Get
            Return _antwoord
        End Get
        Set(ByVal value As String)
            _antwoord = value
            NotifyPropertyChanged("Antwoord")
        End Set
    End Property
    Private _hint As String
    Public Property Hint As String
        Get
            Return _hint
        End Get
        Set(ByVal value As String)
            _hint = value
            NotifyPropertyChanged("Hint")
        End Set
    End Property
    ''' <summary>
    ''' Kept as a single String rather than a list, so adding or removing one alternative means
    ''' replacing the whole text, which raises one change notification.
    ''' </summary>
    Private _collectie_a_antwoorden As String
    Public Property Collectie_A_antwoorden As String
        Get
            Return _collectie_a_antwoorden
        End Get
        Set(ByVal value As String)
            _collectie_a_antwoorden = value
            NotifyPropertyChanged("Collectie_A_antwoorden")
        End Set
    End Property
    Private _toevoegen_a_antwoord As String
    Public Property Toevoegen_A_antwoord As String
        Get
            Return _toevoegen_a_antwoord
        End Get
        Set(ByVal value As String)
            _toevoegen_a_antwoord = value
            NotifyPropertyChanged("Toevoegen_A_antwoord")
        End Set
    End Property
    ''' <summary>
    ''' The only string field given a starting value: a new rij reports "" for Gemaakte_fouten,
    ''' while Vraag, Antwoord and the other strings start as Nothing.
    ''' </summary>
    Private _gemaakte_fouten As String = ""
    Public Property Gemaakte_fouten As String
        Get
            Return _gemaakte_fouten
        End Get
        Set(ByVal value As String)
            _gemaakte_fouten = value
            NotifyPropertyChanged("Gemaakte_fouten")
        End Set
    End Property
    ''' <summary>
    ''' Nothing here ties this count to Gemaakte_fouten, so each must be updated on its own.
    ''' </summary>
    Private _aantal_keer_fout As Integer
    Public Property Aantal_keer_fout As Integer
        Get
            Return _aantal_keer_fout
        End Get
        Set(ByVal value As Integer)
            _aantal_keer_fout = value
            NotifyPropertyChanged("Aantal_keer_fout")
        End Set
    End Property
    Private _al_gebruikt_oefeningen As Boolean
    Public Property Al_gebruikt_oefeningen As Boolean
        Get
            Return _al_gebruikt_oefeningen
        End Get
        Set(ByVal value As Boolean)
            _al_gebruikt_oefeningen = value
            NotifyPropertyChanged("Al_gebruikt_oefeningen")
        End Set
    End Property
    ''' <summary>
    ''' A WPF Visibility rather than a Boolean, so a view can bind it straight to a control's
    ''' Visibility to hide rows. A new rij starts at Visible, the enum's zero value.
    ''' </summary>
    Private _zoeken As Visibility
    Public Property Zoeken As Visibility
        Get
            Return _zoeken
        End Get
        Set(ByVal value As Visibility)
            _zoeken = value
            NotifyPropertyChanged("Zoeken")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        ' With no handlers attached, RaiseEvent does nothing, so a rij works outside any binding;
        ' the sender is always this row.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
End Class
