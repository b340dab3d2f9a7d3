Imports System.Data.OleDb
Imports System.Windows.Xps.Packaging
Imports System.Windows.Xps
Imports System.Printing
Imports System.IO.Compression
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Windows.Markup
Imports System.Windows.Resources
Imports System.Xml.Serialization
Imports Microsoft
Imports System.Windows
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Security.Principal

Imports System.Windows.Controls
Imports Microsoft.Windows.Controls.Ribbon
Imports System.Windows.Media.Effects 'Voor Image-effecten



Partial Public Class MainWindow
    Inherits RibbonWindow

End Class
