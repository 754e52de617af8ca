Partial Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents panBewertungen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderGroup As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents panItems As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdReload As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSave As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents panOrtsdaten As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panKarte As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents panOrtsInfos As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderOrtsInfos As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdShowMap As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdEdit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents cmdAddBeobachtung As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents SplitterGrid As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents HeaderGesamtbewertung As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAggregationBundesland As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents SplitterOrt As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents DataGrid_Bewertungen As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents DataGrid_Gesamtbewertung As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents InfoBar As NORNERIO.Standard.Controls.InfoBar
    Friend WithEvents PropertyGridEx As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents cmdCopy As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdGesamtbewertungen As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdParameterInfos As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowPDF As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdOtherData As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdZusatzinfos As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdHasErrorsOrt As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents HeaderMap As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdHasErrorsBewertungen As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdEmptyData As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Private WithEvents _ContextMenu_Map As System.Windows.Forms.ContextMenuStrip
    Private WithEvents _ContextMenu_Edit As System.Windows.Forms.ContextMenuStrip
    Private WithEvents _ContextMenu_Beobachtung As System.Windows.Forms.ContextMenuStrip
    Private WithEvents _ContextMenu_List As System.Windows.Forms.ContextMenuStrip
    Private WithEvents _ContextMenu_List_Gesamtbewertung As System.Windows.Forms.ContextMenuStrip
End Class
