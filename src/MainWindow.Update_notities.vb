Imports System.Windows.Documents
Imports System.Windows.Forms
Imports System.Net.Mail.MailMessage
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports System.Net.NetworkInformation
Imports System.Xml.XPath
Imports System.Media
Imports System.Windows.Interop
Imports System.Windows.Automation.Peers
Imports System.Windows.Automation.Provider
Imports System.Windows.Controls.DataGridCell
Imports System.Data.OleDb
Imports System.Data.SqlServerCe
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Security.AccessControl
Imports System.Runtime.CompilerServices

Partial Public Class MainWindow
    Inherits Microsoft.Windows.Controls.Ribbon.RibbonWindow

    ' --------------------------------------------------------------------------------------------------------------------------------------------------
    '|'Updates stem 7

    '|'Updates stem 8

    '|'Updates stem 9

    '|'Updates stem 10

    '| Iets vergeten/vragen/anders

    ' --------------------------------------------------------------------------------------------------------------------------------------------------

    '|'Converter

End Class
