Namespace DevEx
Partial Class Gruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOben As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAllgemein As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOrt As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBeobachtungen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtDatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtMonat As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtGenauigkeitDatum As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBeobachter As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtWeitereBeobachter As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtQuelle As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerkunft As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSyncronisation As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerausgabe As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtVerwendung As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtOrtsbezeichnung As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtSynonymeNummer As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtMTB As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtX As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtLAEA As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtY As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtToleranz As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRegion As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtShapeInfo As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtHoehe As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtBiotop As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents GridGroupingControl As Global.NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMonat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGenauigkeitDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWeitereBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSyncronisation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynonymeNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMTB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemX As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLAEA As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemY As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
