Namespace BirdBase
Partial Class ctlBirdBase
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents txtSonderkennzeichenInhalt As Standard.Controls.Eingabe
    Friend WithEvents ButtonSpecHeaderGroup7 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtDatum As Standard.Controls.Eingabe
    Friend WithEvents txtGeschlecht As Standard.Controls.Eingabe
    Friend WithEvents PanelDataMiddleRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Sonderkennzeichen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup6 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents PanelDataMiddleMiddle As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Statusangaben As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents PanelDataMiddleLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Ortsdaten As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents PanelDataDatenBottomRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtOrtsbezeichnung As Standard.Controls.Eingabe
    Friend WithEvents txtToleranz As Standard.Controls.Eingabe
    Friend WithEvents txtOrt As Standard.Controls.Eingabe
    Friend WithEvents cmdMenuAllgemein As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdShowInMapBeringung As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents SplitterDaten As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents txtQualitaet As Standard.Controls.Eingabe
    Friend WithEvents CtlBirdBaseDetails As ctlBirdBaseDetails
    Friend WithEvents GridGroupingControlVerweise As Standard.Controls.GridGroupingEx
    Friend WithEvents GridGroupingControlAlias As Standard.Controls.GridGroupingEx
    Friend WithEvents ImageListDruckIcons As System.Windows.Forms.ImageList
    Friend WithEvents SplitterEingabeLeft As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents SplitterEingabeRight As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents cmdEditOrt As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdRemoveDuplicateVerweise As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtMuskel As Standard.Controls.Eingabe
    Friend WithEvents txtFett As Standard.Controls.Eingabe
End Class
End Namespace
