Namespace BirdBase
Partial Class ctlBirdBase
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents PanelDataWiederfunde As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderGroupWiederfunde As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdAddWiederfund As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdColumnSelector As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdReloadList As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents PanelDataTopLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Allgemein As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdShowInMapFlugstrecke As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGenauigkeitDatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtKoordinaten As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtRichtungskorrektur As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents PanelDataTopRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtGewicht As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtTeilfederlaenge As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtFluegellaenge As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents PanelDataTopMiddle As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Art As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdMenuArt As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtBStatus4 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBStatus3 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBStatus2 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBStatus1 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtWirtsvogel As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAlter As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents PanelDataDatenBottomMiddle As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Verweise As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents PanelDataDatenBottomLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header_Alias As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup4 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents Header_Bemerkungen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup3 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSonderkennzeichen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSonderkennzeichenArt As NORNERIO.Standard.Controls.Eingabe
End Class
End Namespace
