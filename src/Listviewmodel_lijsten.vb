' View model for an editable list of question-answer rows (rij), with the captions Vraag and
' Antwoord, search counters and two commands. Row changes arrive through CollectionChanged on the
' WithEvents collection. That handler renumbers the rows and marks newly appended ones as used,
' using _vorige_count to tell new rows apart. NieuweRijToevoegen, reached through
' NewCommandLijsten, appends a batch of blank rows whose size shrinks as the list grows. The
' zoeken methods show or collapse every row at once through its Zoeken value.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Input
Imports System.Windows
Imports System.Windows.Media.Effects

Public Class Listviewmodel_lijsten
     Implements INotifyPropertyChanged


    ''' <summary>
    ''' Runs on every add, remove, replace or move. Rows at index _vorige_count and beyond are the
    ''' ones appended since the last event; for example, going from 3 to 4 rows sets Gebruiken on
    ''' the row at index 3. When the count drops, only the stored count is updated.
    ''' </summary>
    Public Sub rijcollectie_items_veranderd() Handles _RijCollectie.CollectionChanged
        rangnummers()
        If RijCollectie.Count > _vorige_count Then
            For i As Integer = _vorige_count To RijCollectie.Count - 1 Step 1
                RijCollectie(i).Gebruiken = True
            Next
        End If
        _vorige_count = RijCollectie.Count
    End Sub
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new collection through RijCollectie moves the
    ''' CollectionChanged handler onto that collection.
    ''' </summary>
    Private WithEvents _RijCollectie As ObservableCollection(Of rij)
    Public Property RijCollectie As ObservableCollection(Of rij)
        Get
            Return Me._RijCollectie
        End Get
        Set(ByVal value As ObservableCollection(Of rij))
            Me._RijCollectie = value
            NotifyPropertyChanged("RijCollectie")
        End Set
    End Property
    Private _geselecteerde_rij As rij
    Public Property Geselecteerde_rij As rij
        Get
            Return Me._geselecteerde_rij
        End Get
        Set(ByVal value As rij)
            Me._geselecteerde_rij = value
            NotifyPropertyChanged("Geselecteerde_rij")
        End Set
    End Property

    Private _Vraag As String
    Public Property Vraag As String
        Get
            Return Me._Vraag
        End Get
        Set(ByVal value As String)
            Me._Vraag = value
            NotifyPropertyChanged("Vraag")
        End Set
    End Property
    Private _Antwoord As String
    Public Property Antwoord As String
        Get
            Return Me._Antwoord
        End Get
        Set(ByVal value As String)
            Me._Antwoord = value
            NotifyPropertyChanged("Antwoord")
        End Set
    End Property
    ''' <summary>
    ''' Row count seen at the previous CollectionChanged; it starts at 0.
    ''' </summary>
    Private _vorige_count As Integer
    Private _gezocht_op As String
    Public Property NewCommandLijsten As ICommand
    Public Property DeleteCommandLijsten As ICommand
    Private _gevonden_rijen As Integer
    Private _gevonden_overeenkomsten As Integer

    Public Property Gevonden_rijen As Integer
        Get
            Return Me._gevonden_rijen
        End Get
        Set(ByVal value As Integer)
            Me._gevonden_rijen = value
            NotifyPropertyChanged("Gevonden_rijen")
        End Set
    End Property
    Public Property Gevonden_overeenkomsten As Integer
        Get
            Return Me._gevonden_overeenkomsten
        End Get
        Set(ByVal value As Integer)
            Me._gevonden_overeenkomsten = value
            NotifyPropertyChanged("Gevonden_overeenkomsten")
        End Set
    End Property
    Public Property Gezocht_op As String
        Get
            Return Me._gezocht_op
        End Get
        Set(ByVal value As String)
            Me._gezocht_op = value
            NotifyPropertyChanged("Gezocht_op")
        End Set
    End Property


    Public Sub zoeken_alles_verbergen()
        For i As Integer = 0 To RijCollectie.Count - 1 Step 1
            RijCollectie(i).Zoeken = Visibility.Collapsed
        Next
    End Sub
    Public Sub zoeken_alles_weergeven()
        For i As Integer = 0 To RijCollectie.Count - 1 Step 1
            RijCollectie(i).Zoeken = Visibility.Visible
        Next
    End Sub

    Public Sub New()
        Me._geselecteerde_rij = Nothing
        Me._Vraag = Nothing
        Me._Antwoord = Nothing
        ' Each command is handed this instance so that its Execute can call back into it.
        NewCommandLijsten = New NewCommandLijsten(Me)
        DeleteCommandLijsten = New DeleteCommandLijsten(Me)

        RijCollectie = New ObservableCollection(Of rij)
        Vraag = "Vraag"
        Antwoord = "Antwoord"
    End Sub

    ''' <summary>
    ''' Batch size depends on the current count, and the loop runs 0 To aantal_toe inclusive. Below
    ''' 2 rows it adds 21, from 2 to 49 rows it adds 11, and from 50 on it adds 6. Each Add also
    ''' triggers the CollectionChanged handler, which renumbers the rows and sets Gebruiken, so
    ''' numbering is already current before the final call.
    ''' </summary>
    Public Sub NieuweRijToevoegen()
        Dim aantal_toe As Integer
        If RijCollectie.Count < 2 Then
            aantal_toe = 20
        End If
        If RijCollectie.Count < 50 AndAlso RijCollectie.Count >= 2 Then
            aantal_toe = 10
        End If
        If RijCollectie.Count >= 50 Then
            aantal_toe = 5
        End If

        For i As Integer = 0 To aantal_toe Step 1
            Dim nieuwe As New rij
            nieuwe.Gebruiken = True
            nieuwe.Vraag = ""
            nieuwe.Antwoord = ""
            nieuwe.Toevoegen_A_antwoord = "Antwoord/schrijffout toevoegen"
            RijCollectie.Add(nieuwe)
        Next
        rangnummers()
    End Sub

    ''' <summary>
    ''' Rangnummer is the 1-based position, so it is recomputed over the whole list after any insert
    ''' or removal to stay gapless.
    ''' </summary>
    Public Sub rangnummers()
        For i As Integer = 0 To RijCollectie.Count - 1 Step 1
            RijCollectie(i).Rangnummer = i + 1
        Next
    End Sub


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

End Class
