Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports DevExpress.XtraLayout

Namespace DevEx
Partial Class frmAssiCheckMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_DataSourceMode_Extern As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcModeExtern As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optStorage As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootModeExtern As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpModeExtern As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStorage As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerModeExtern As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_DataSourceMode_Intern As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcModeIntern As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseAllOrte As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootModeIntern As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpModeIntern As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseAllOrte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerModeIntern As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Filename As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilename As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFile As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents rootFilename As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFilename As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFilename As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_MBCS_Storage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcStorage As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txt_ID_Storage As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txt_Storage_Password As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rootStorage As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpStorage As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemIDStorage As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoragePassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerStorage As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_ImportDataBaseProperties As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDBProperties As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGrouping As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents rootDBProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDBProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGridGrouping As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_CheckGroup As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcCheckGroup As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtCheckGroup As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents rootCheckGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpCheckGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCheckGroup As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerCheckGroup As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_CheckItems As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcCheckItems As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkCheckRequiredFields As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckInvalidRefListValues As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckLocationInBundesland As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtPuffer As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents chkCheckInalidOrSynonymSpecies As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckInvalidBiometricData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckUpdatedItems As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootCheckItems As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpCheckItems As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemRequiredFields As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInvalidRefListValues As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLocationInBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPuffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInalidOrSynonymSpecies As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInvalidBiometricData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUpdatedItems As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerCheckItems As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
