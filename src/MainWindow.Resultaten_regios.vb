Imports System.Printing
Imports System.Windows.Markup
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging
Imports System.Windows.Threading
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Media


Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow


#Region "Outspelen op meerkeuze"

    'Menu knop voor outspelen op meerkeuze
    'Menu knoppen
    'Menu labels
    'Pagina Juist
    'Pagina Juist fout vul in

    'Pagina Fout
#End Region 'Oefening meerkeuze

#Region "Resultaten"

    ' Resultaten pagina
    'Algemeen
    'Pagina statistieken
    'pagina alle_fouten
    'Pagina bepaalde fouten

#End Region 'Resultaten

#Region "Resultaten percentages"

#End Region 'Resultaten percentages

#Region "oefeningen starten"

    'Standaard oefeningen

#End Region

End Class 'MainWindow
