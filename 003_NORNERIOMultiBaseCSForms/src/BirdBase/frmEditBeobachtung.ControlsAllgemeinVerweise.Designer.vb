Namespace BirdBase
Partial Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Friend WithEvents txtGeschlecht As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtAlter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents PanelDataTopLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Allgemein As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdMenuAllgemein As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGenauigkeitDatum As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtWirtsvogel As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtQualitaetW As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents PanelDataBottomRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Bemerkung As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents PanelDataBottomMiddle As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Verweise As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents PanelDataBottomLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Alias As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdAliasAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdAliasRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdNestverweisAdd As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdNestverweisRemove As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GridGroupingControlNestVerweise As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents GridGroupingControlAlias As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents cmdNestverweisSelect As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents SplitterLeft As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents SplitterRight As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents cmdCopyOrt As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdCopyArt As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtBearbeitungsstatus As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtDatumWiedervorlage As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdCoordsLocked As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
End Namespace
