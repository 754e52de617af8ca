Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraSplashScreen
Namespace BatBase.DevEx
Partial Class ctlBatBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Friend WithEvents SplitterMain As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOben As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAllgemein As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBeringer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtOrt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeringungsdatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemBeringungsdatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboGeschlecht As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemGeschlecht As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAlter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAlter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtQuartier As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemQuartier As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceAllgemein As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpWeitere As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtHabitat As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemHabitat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBiotop As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtZustand As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemZustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMasse As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMasse As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUnterarmlaenge As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUnterarmlaenge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtLange5Finger As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemLange5Finger As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
