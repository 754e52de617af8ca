Namespace DevEx

    Partial Public Class Zusatzmodule
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
        Friend WithEvents LayoutOben As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents RootOben As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpOrt As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemDaten As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDatenFische As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDatenGrossvoegel As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDatenGewoelle As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents grpOrtsdetails As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemMap As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDetailsOrt As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDetailsFische As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDetailsGrossvoegel As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDetailsGewoelle As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDetailsBiber As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDetailsFledermaeuse As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemBiberrevieritems As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemJournal As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDokumentation As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents LayoutUnten As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents RootUnten As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpBeobachtungen As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents Zusatzmodule_Daten As Zusatzmodule_Daten
        Friend WithEvents Zusatzmodule_Daten_Fische_Standard As Zusatzmodule_Daten_Fische_Standard
        Friend WithEvents Zusatzmodule_Daten_Grossvoegel As Zusatzmodule_Daten_Grossvoegel
        Friend WithEvents Zusatzmodule_Daten_Gewoelle As Zusatzmodule_Daten_Gewoelle
        Friend WithEvents MapViewer As NORNERIO.MultiBaseCS.BaseClasses.MapViewer
        Friend WithEvents Zusatzmodule_Details_Ort As Zusatzmodule_Details_Ort
        Friend WithEvents Zusatzmodule_Details_Fische_Standard As Zusatzmodule_Details_Fische_Standard
        Friend WithEvents Zusatzmodule_Details_Grossvoegel As Zusatzmodule_Details_Grossvoegel
        Friend WithEvents Zusatzmodule_Details_Gewoelle As Zusatzmodule_Details_Gewoelle
        Friend WithEvents Zusatzmodule_Details_Biber As Zusatzmodule_Details_Biber
        Friend WithEvents Zusatzmodule_Details_Fledermaeuse As Zusatzmodule_Details_Fledermaeuse
        Friend WithEvents Zusatzmodule_Biberrevieritems As Zusatzmodule_Biberrevieritems
        Friend WithEvents Zusatzmodule_Journal As Zusatzmodule_Journal
        Friend WithEvents Zusatzmodule_Dokumentation As Zusatzmodule_Dokumentation
        Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx

        Private WithEvents _ContextMenu_BeobachtungGroupBasisen As DevExpress.Utils.Menu.DXPopupMenu
        Private WithEvents _ContextMenu_BeobachtungGroupBasisenNegativ As DevExpress.Utils.Menu.DXPopupMenu
        Private WithEvents _ContextMenu_BeobachtungGroupBasisenNichtKartiert As DevExpress.Utils.Menu.DXPopupMenu
    End Class

End Namespace
