Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

#Region "Ribbon/backstage"

#Region "Ribbon"

#Region "Tab lijsten"

#Region "Rbngroup lijsten starten"

#Region "Btn nieuw venster"

#End Region

#Region "Btn sluiten venster"

#End Region

#Region "Btn sluiten alle venster"

#End Region

#Region "Btn lijst openen bestand"

#End Region

#Region "Btn opslaan actieve lijsten"

#End Region

#Region "Btn opslaan als actieve lijsten"

#End Region

#Region "Btn lijst openen toevoegen"

#End Region

#Region "Btn lijsten sluiten"

#End Region

#End Region

#Region "Rbngroup lijsten maken"

#Region "Btn Nieuwe lijst"

#End Region

#Region "Btn lijst aanpassen"

#End Region

#Region "Btn lijst openen toevoegen lijsten"

#End Region

#Region "Btn verwisselen kollommen"

#End Region

#Region "Btn rij toevoegen lijsten maken"

#End Region

#Region "Btn rij verwijderen lijsten maken"

#End Region

#Region "Btn alle rijen weergeven lijsten maken"

#End Region

#End Region

#Region "Rbngroup extras lijsten"


#Region "Btn weergeven verbergen hint fouten lijsten maken"

#End Region

#End Region

#Region "Rbngroup converteren"

#Region "Btn conver word"

#End Region

#Region "Btn lijsten converteren"

#End Region

#End Region

#Region "Rbngroup sluiten"

#Region "Btn actieve lijst sluiten"

#End Region

#End Region

#End Region

#Region "Tab Leren"

#Region "Rbngroup starten"

#Region "Btn oefening starten ribon leren"

#End Region


#End Region

#Region "Rbngroup pauzeren"

#Region "Btn oefening pauzeren ribon leren"

#End Region

#Region "Btn oefening hervatten ribon leren"


#End Region

#End Region

#Region "Rbngroup stoppen"

#Region "Btn oefening stoppen ribon leren"


#End Region

#End Region

#End Region

#Region "Tab extras oefeningen"

#Region "RBN Checkbox kindermodus"

#End Region

#Region "RGroup kindvriendelijke modus stem"
#End Region

#End Region

#End Region

#End Region


End Class
