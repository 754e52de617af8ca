#Region "Imports"

Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraWizard

#End Region

Namespace DevEx
Partial Public Class frmAssiExportMBCS
    Inherits Standard.Controls.DevEx.frmBase

    Friend WithEvents itemRemoveBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRemoveBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRemoveOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRemoveBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpRemoveZusatzfelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemRemoveZusatzfelder As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_MasterData As WizardPage
    Friend WithEvents lcMasterData As LayoutControl
    Friend WithEvents chkMasterDataBeobachter As CheckEdit
    Friend WithEvents chkMasterDataHerkunft As CheckEdit
    Friend WithEvents chkMasterDataSammlung As CheckEdit
    Friend WithEvents chkMasterDataAtlas As CheckEdit
    Friend WithEvents chkMasterDataOrte As CheckEdit
    Friend WithEvents chkMasterDataRegionen As CheckEdit
    Friend WithEvents chkMasterDataLiteratur As CheckEdit
    Friend WithEvents chkExportDeletedMasterdata As CheckEdit
    Friend WithEvents rootMasterData As LayoutControlGroup
    Friend WithEvents grpMasterData As LayoutControlGroup
    Friend WithEvents itemMasterDataBeobachter As LayoutControlItem
    Friend WithEvents itemMasterDataHerkunft As LayoutControlItem
    Friend WithEvents itemMasterDataSammlung As LayoutControlItem
    Friend WithEvents itemMasterDataAtlas As LayoutControlItem
    Friend WithEvents itemMasterDataOrte As LayoutControlItem
    Friend WithEvents itemMasterDataRegionen As LayoutControlItem
    Friend WithEvents itemMasterDataLiteratur As LayoutControlItem
    Friend WithEvents itemExportDeletedMasterdata As LayoutControlItem
    Friend WithEvents leerMasterData As EmptySpaceItem
    Friend WithEvents Page_FFHDaten As WizardPage
    Friend WithEvents lcFFHDaten As LayoutControl
    Friend WithEvents chkExportFFHData As CheckEdit
    Friend WithEvents chkExportFFHSelectedOrte As CheckEdit
    Friend WithEvents chkExportFFHBeobachtungen As CheckEdit
    Friend WithEvents chkFFHZeitraum As CheckEdit
    Friend WithEvents cboFFHZeitraumVon As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboFFHZeitraumBis As Standard.Controls.DevEx.Eingabe
    Friend WithEvents chkFFHBundesland As CheckEdit
    Friend WithEvents cboBundesland As Standard.GIS.Controls.DevEx.Combo_Bundesland
    Friend WithEvents chkFFHArten As CheckEdit
    Friend WithEvents chkFFHLRT As CheckEdit
    Friend WithEvents rootFFHDaten As LayoutControlGroup
    Friend WithEvents grpFFHDaten As LayoutControlGroup
    Friend WithEvents itemExportFFHData As LayoutControlItem
    Friend WithEvents itemExportFFHSelectedOrte As LayoutControlItem
    Friend WithEvents itemExportFFHBeobachtungen As LayoutControlItem
    Friend WithEvents grpZeitraumZeile As LayoutControlGroup
    Friend WithEvents itemFFHZeitraum As LayoutControlItem
    Friend WithEvents itemFFHZeitraumVon As LayoutControlItem
    Friend WithEvents itemFFHZeitraumBis As LayoutControlItem
    Friend WithEvents grpBundeslandZeile As LayoutControlGroup
    Friend WithEvents itemFFHBundesland As LayoutControlItem
    Friend WithEvents itemBundesland As LayoutControlItem
    Friend WithEvents itemFFHArten As LayoutControlItem
    Friend WithEvents itemFFHLRT As LayoutControlItem
    Friend WithEvents leerFFHDaten As EmptySpaceItem
    Friend WithEvents Page_FFHDaten_Arten As WizardPage
    Friend WithEvents lcFFHArten As LayoutControl
    Friend WithEvents lstFFHArten As Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents rootFFHArten As LayoutControlGroup
End Class
End Namespace
