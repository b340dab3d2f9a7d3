Imports System.ComponentModel

''' <summary>
''' One file in the converter: it reads Locatie + Naam + "." + Type and writes Locatie_con + Naam_con +
''' "." + Type_con. Fouten holds the converter's findings for that file.
''' </summary>
Public Class ConBestand
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Holds the file name without its last extension, and earlier dots stay, so "lijst.v2.oh4"
    ''' gives "lijst.v2".
    ''' </summary>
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
    ''' <summary>
    ''' The converter joins Locatie and Naam with no separator, so Locatie must end in a backslash,
    ''' as the folder built in Btn_nieuw_bestand_Click does.
    ''' </summary>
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
    ''' <summary>
    ''' Holds the extension without its dot, such as "oh4". It is empty when the file name has no
    ''' dot, and the converter then builds the source path without "." and Type.
    ''' </summary>
    Private _type As String
    Public Property Type As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
            NotifyPropertyChanged("Type")
        End Set
    End Property
    ''' <summary>
    ''' With the replace setting on, this equals Naam. Otherwise it is Naam plus " gecontroleerd"
    ''' for exa files or " geconverteerd" for other types.
    ''' </summary>
    Private _naam_con As String
    Public Property Naam_con As String
        Get
            Return _naam_con
        End Get
        Set(ByVal value As String)
            _naam_con = value
            NotifyPropertyChanged("Naam_con")
        End Set
    End Property
    Private _locatie_con As String
    Public Property Locatie_con As String
        Get
            Return _locatie_con
        End Get
        Set(ByVal value As String)
            _locatie_con = value
            NotifyPropertyChanged("Locatie_con")
        End Set
    End Property
    ''' <summary>
    ''' Btn_nieuw_bestand_Click always sets "exa" here, so an entry whose Type is also "exa" is
    ''' marked for checking rather than converting.
    ''' </summary>
    Private _type_con As String
    Public Property Type_con As String
        Get
            Return _type_con
        End Get
        Set(ByVal value As String)
            _type_con = value
            NotifyPropertyChanged("Type_con")
        End Set
    End Property
    ''' <summary>
    ''' Kept as text. Btn_nieuw_bestand_Click stores "True" or "False" from the replace setting as
    ''' it was when the file was added.
    ''' </summary>
    Private _vervangen As String
    Public Property Vervangen As String
        Get
            Return _vervangen
        End Get
        Set(ByVal value As String)
            _vervangen = value
            NotifyPropertyChanged("Vervangen")
        End Set
    End Property
    ''' <summary>
    ''' Btn_nieuw_bestand_Click rebuilds this from validation messages for every entry, and the
    ''' converter later overwrites it with the outcome. A new file selection therefore replaces
    ''' earlier outcomes.
    ''' </summary>
    Private _fouten As String
    Public Property Fouten As String
        Get
            Return _fouten
        End Get
        Set(ByVal value As String)
            _fouten = value
            NotifyPropertyChanged("Fouten")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Every setter calls this after storing, even when the new value equals the old one, and
    ''' passes the property name as plain text that bindings match against.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
End Class
