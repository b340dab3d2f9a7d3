' One word entry holding text for Nederlands, Frans, Engels and Duits, three extra language slots
' and a remark, plus a position number. Each setter stores the value and then raises
' PropertyChanged with the matching name, so every field can be bound two-way in a view.
' Listsviewmodel_woorden keeps a collection of these entries.
Imports System.ComponentModel

Public Class tekst
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Written by Listsviewmodel_woorden.rangnummers as the entry's 1-based position in its list;
    ''' for example, the third entry gets 3. It is rewritten on every change to that list.
    ''' </summary>
    Private _rangnummer As Integer
    Public Property Rangnummer As Integer
        Get
            Return _rangnummer
        End Get
        Set(ByVal value As Integer)
            _rangnummer = value
            NotifyPropertyChanged("Rangnummer")
        End Set
    End Property
    Private _nederlands As String
    Public Property Nederlands As String
        Get
            Return _nederlands
        End Get
        Set(ByVal value As String)
            _nederlands = value
            NotifyPropertyChanged("Nederlands")
        End Set
    End Property
    Private _frans As String
    Public Property Frans As String
        Get
            Return _frans
        End Get
        Set(ByVal value As String)
            _frans = value
            NotifyPropertyChanged("Frans")
        End Set
    End Property
    Private _engels As String
    Public Property Engels As String
        Get
            Return _engels
        End Get
        Set(ByVal value As String)
            _engels = value
            NotifyPropertyChanged("Engels")
        End Set
    End Property
    Private _duits As String
    Public Property Duits As String
        Get
            Return _duits
        End Get
        Set(ByVal value As String)
            _duits = value
            NotifyPropertyChanged("Duits")
        End Set
    End Property
    ''' <summary>
    ''' The three extra language slots have no fixed language in this class; they are plain strings
    ''' like the others.
    ''' </summary>
    Private _extra_taal_1 As String
    Public Property Extra_taal_1 As String
        Get
            Return _extra_taal_1
        End Get
        Set(ByVal value As String)
            _extra_taal_1 = value
            NotifyPropertyChanged("Extra_taal_1")
        End Set
    End Property
    Private _extra_taal_2 As String
    Public Property Extra_taal_2 As String
        Get
            Return _extra_taal_2
        End Get
        Set(ByVal value As String)
            _extra_taal_2 = value
            NotifyPropertyChanged("Extra_taal_2")
        End Set
    End Property
    Private _extra_taal_3 As String
    Public Property Extra_taal_3 As String
        Get
            Return _extra_taal_3
        End Get
        Set(ByVal value As String)
            _extra_taal_3 = value
            NotifyPropertyChanged("Extra_taal_3")
        End Set
    End Property
    Private _opmerking As String
    Public Property Opmerking As String
        Get
            Return _opmerking
        End Get
        Set(ByVal value As String)
            _opmerking = value
            NotifyPropertyChanged("Opmerking")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Setters do not compare the old and new values, so assigning the same text again still raises
    ''' the event.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
End Class
