Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Threading
Imports System.Xml.XPath

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

#Region "Variables"

#End Region

#Region "Functions"

#End Region

#Region "Subs"

#End Region

#Region "TAB help"


#End Region

#Region " Subs & Functies taal veranderingen"

#End Region

#Region "Ribbonbuttons"
#End Region

#Region "Control buttons"

#End Region

#Region "Pagina nieuwe lijsten"

#End Region

#Region "Enter to next textbox"

#End Region

#Region "DataGrid opmaak"

#End Region

#Region "Opstartscherm"

#End Region

#Region "Milo leert je Invullen"
#End Region


#Region "Algemene subs"

#End Region


#Region "Khan"

#End Region

End Class

#Region "Colors"

#End Region
