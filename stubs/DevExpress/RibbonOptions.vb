' Stand-in members of DevExpress ribbon types set by 003 DevEx.frmQueryBuilder (own code; the
' real library is not available). They only hold the values; the stand-in ribbon draws no
' minimize button, page headers or quick-access toolbar.
Namespace DevExpress.XtraBars.Ribbon

    Public Enum ShowPageHeadersMode
        [Default]
        Show
        Hide
        ShowOnMultiplePages
    End Enum

    Public Enum RibbonQuickAccessToolbarLocation
        [Default]
        Above
        Below
        Hidden
    End Enum

    Partial Public Class RibbonControl
        Public Property AllowMinimizeRibbon As Boolean = True
        Public Property ShowPageHeadersMode As ShowPageHeadersMode = ShowPageHeadersMode.Default
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation = RibbonQuickAccessToolbarLocation.Default
    End Class

    Partial Public Class RibbonPageGroup
        Public Property AllowMinimize As Boolean = True
    End Class

End Namespace
