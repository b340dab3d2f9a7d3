Imports Microsoft.Windows.Controls.Ribbon

Partial Public Class MainWindow
    Inherits RibbonWindow

End Class
