' Stand-in for the RibbonControlsLibrary assembly (namespace Microsoft.Windows.Controls.Ribbon),
' which no package registry serves. Each class only inherits its namesake in .NET's own
' System.Windows.Controls.Ribbon, which does the work.
Namespace Microsoft.Windows.Controls.Ribbon
    Public Class RibbonWindow
        Inherits System.Windows.Controls.Ribbon.RibbonWindow
    End Class
    Public Class Ribbon
        Inherits System.Windows.Controls.Ribbon.Ribbon
    End Class
    Public Class RibbonTab
        Inherits System.Windows.Controls.Ribbon.RibbonTab
    End Class
    Public Class RibbonGroup
        Inherits System.Windows.Controls.Ribbon.RibbonGroup
    End Class
    Public Class RibbonButton
        Inherits System.Windows.Controls.Ribbon.RibbonButton
    End Class
    Public Class RibbonCheckBox
        Inherits System.Windows.Controls.Ribbon.RibbonCheckBox
    End Class
    Public Class RibbonRadioButton
        Inherits System.Windows.Controls.Ribbon.RibbonRadioButton
    End Class
    Public Class RibbonComboBox
        Inherits System.Windows.Controls.Ribbon.RibbonComboBox
    End Class
    Public Class RibbonGallery
        Inherits System.Windows.Controls.Ribbon.RibbonGallery
    End Class
    Public Class RibbonGalleryCategory
        Inherits System.Windows.Controls.Ribbon.RibbonGalleryCategory
    End Class
    Public Class RibbonGalleryItem
        Inherits System.Windows.Controls.Ribbon.RibbonGalleryItem
    End Class
    Public Class RibbonApplicationMenu
        Inherits System.Windows.Controls.Ribbon.RibbonApplicationMenu
    End Class
    Public Class RibbonApplicationMenuItem
        Inherits System.Windows.Controls.Ribbon.RibbonApplicationMenuItem
    End Class
    Public Class RibbonContextualTabGroup
        Inherits System.Windows.Controls.Ribbon.RibbonContextualTabGroup
    End Class
    Public Class RibbonQuickAccessToolBar
        Inherits System.Windows.Controls.Ribbon.RibbonQuickAccessToolBar
    End Class
End Namespace
