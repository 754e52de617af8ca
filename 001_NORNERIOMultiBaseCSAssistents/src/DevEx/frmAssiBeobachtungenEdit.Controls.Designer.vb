Namespace DevEx
Partial Class frmAssiBeobachtungenEdit
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datenquelle As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenquelle As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optSelected As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Datenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSelected As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenquelle As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_NewData As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcNewData As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboField As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtEingabe_Wert As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdEingabe_SpecialFunction As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtFilterTextBox_Wert As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cmdFilterTextBox_SpecialFunction As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtGeprueft_GeprueftAm As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtGeprueft_GeprueftDurch As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGeprueft_GeprueftInfo As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtEingabeBemerkung_Wert As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtEingabe_Fundpunkt As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdEingabeFundpunkt_Fundpunktverortung As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEingabeFundpunkt_Rasterassistent As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEingabeFundpunkt_Code As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtStatusError_Text As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rootNewData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_NewData As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemField As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpEingabe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemEingabeWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEingabeSpecial As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpFilterTextBox As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilterWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFilterSpecial As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpGeprueft As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGeprueftAm As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeprueftDurch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeprueftInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpBemerkung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBemerkungWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpFundpunkt As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFundpunktWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundpunktVerortung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundpunktRaster As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundpunktCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpStatusError As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemStatusErrorText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerNewData As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents leerStart As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_Result As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcResult As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstResults As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Progress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rootResult As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Result As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemResults As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
