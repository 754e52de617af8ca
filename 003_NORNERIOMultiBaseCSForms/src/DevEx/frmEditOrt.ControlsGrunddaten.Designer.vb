Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents FormFooter As Global.NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents SplittContainer_Buttons As Global.NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents layNavigation As LayoutControl
    Friend WithEvents lstBereich As ListBoxControl
    Friend WithEvents RootNavigation As LayoutControlGroup
    Friend WithEvents itemBereich As LayoutControlItem
    Friend WithEvents SplitContainer_Main As Global.NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents panDaten As PanelControl
    Friend WithEvents layGrunddaten As LayoutControl
    Friend WithEvents txtOrtsbezeichnung As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSynonyme As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtNummer As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtX As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtY As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMTB As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtLAEA As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtToleranz As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRegion As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtShapeInfo As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtHoehe As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtBiotop As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtQualitaet As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBemerkung As Global.NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents RootGrunddaten As LayoutControlGroup
    Friend WithEvents itemOrtsbezeichnung As LayoutControlItem
    Friend WithEvents itemSynonyme As LayoutControlItem
    Friend WithEvents itemNummer As LayoutControlItem
    Friend WithEvents itemX As LayoutControlItem
    Friend WithEvents itemY As LayoutControlItem
    Friend WithEvents itemMTB As LayoutControlItem
    Friend WithEvents itemLAEA As LayoutControlItem
    Friend WithEvents itemToleranz As LayoutControlItem
    Friend WithEvents itemRegion As LayoutControlItem
    Friend WithEvents itemShapeInfo As LayoutControlItem
    Friend WithEvents itemHoehe As LayoutControlItem
    Friend WithEvents itemBiotop As LayoutControlItem
    Friend WithEvents itemQualitaet As LayoutControlItem
    Friend WithEvents itemBemerkung As LayoutControlItem

    Friend WithEvents layWeitereDaten As LayoutControl
    Friend WithEvents txtBetreuer As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtEigentuemer As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtPaechter As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtLandschaftstyp As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtNaturraum As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGewaesser As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGewaessertyp As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtEinzugsgebiet As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtKastentyp As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtKastennummer As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtOrtsstatus As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGueltigAb As DateEdit
    Friend WithEvents txtGueltigBis As DateEdit
    Friend WithEvents txtSchutzwuerdigkeit As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBiberrevierdetail As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSynchronisation As Global.NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents RootWeitereDaten As LayoutControlGroup
    Friend WithEvents itemBetreuer As LayoutControlItem
    Friend WithEvents itemEigentuemer As LayoutControlItem
    Friend WithEvents itemPaechter As LayoutControlItem
    Friend WithEvents itemLandschaftstyp As LayoutControlItem

End Class
End Namespace
