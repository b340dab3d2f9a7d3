Imports System.Windows
Imports System.Windows.Controls


Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow
#Region "Controls"
#End Region
End Class
