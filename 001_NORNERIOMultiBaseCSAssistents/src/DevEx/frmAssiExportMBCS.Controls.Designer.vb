Namespace DevEx
    Partial Class frmAssiExportMBCS
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

        Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx

        Friend WithEvents Page_Datasource As DevExpress.XtraWizard.WizardPage
        Friend WithEvents lcDatasource As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents optNoData As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents rootDatasource As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemNoData As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents leerDatasource As DevExpress.XtraLayout.EmptySpaceItem

        Friend WithEvents Page_Filename As DevExpress.XtraWizard.WizardPage
        Friend WithEvents lcFilename As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
        Friend WithEvents optMBS As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents optXML As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkExportDocuments_Files As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkAddWorkerItems As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents rootFilename As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpShapeFile As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemMBS As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemXML As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemExportDocumentsFiles As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemAddWorkerItems As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents leerFilename As DevExpress.XtraLayout.EmptySpaceItem

        Friend WithEvents Page_OnlineData As DevExpress.XtraWizard.WizardPage
        Friend WithEvents lcOnlineData As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents txtStorageUserName As NORNERIO.Standard.Controls.DevEx.EingabeText
        Friend WithEvents txtStorageEMail As NORNERIO.Standard.Controls.DevEx.EingabeText
        Friend WithEvents txtStoragePassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
        Friend WithEvents txtStorageDescription As NORNERIO.Standard.Controls.DevEx.EingabeText
        Friend WithEvents txtExportDocuments_FilesOnline As NORNERIO.Standard.Controls.DevEx.Eingabe
        Friend WithEvents txtDocuments_FilesOnline As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
        Friend WithEvents rootOnlineData As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpOnlineData As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemStorageUserName As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemStorageEMail As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemStoragePassword As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemStorageDescription As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemExportDocumentsFilesOnline As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemDocumentsFilesOnline As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents leerOnlineData As DevExpress.XtraLayout.EmptySpaceItem

        Friend WithEvents Page_Properties As DevExpress.XtraWizard.WizardPage
        Friend WithEvents lcProperties As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents chkNoIntern As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkExportBehoerdenintern As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkExportDeleted As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkExportKorrekturElemente As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents rootProperties As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpExportoptionen As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemNoIntern As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemExportBehoerdenintern As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemExportDeleted As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents itemExportKorrekturElemente As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents leerProperties As DevExpress.XtraLayout.EmptySpaceItem

        Friend WithEvents Page_RemoveItems As DevExpress.XtraWizard.WizardPage
        Friend WithEvents lcRemoveItems As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents chkRemoveItems_Beobachter As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkRemoveItems_Bestimmer As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkRemoveItems_Ortsbezeichnung As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents chkRemoveItems_Bemerkung As DevExpress.XtraEditors.CheckEdit
        Friend WithEvents lstRemoveZusatzfelder As NORNERIO.Standard.Controls.DevEx.ListBoxEx
        Friend WithEvents rootRemoveItems As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpRemoveItems As DevExpress.XtraLayout.LayoutControlGroup

    End Class

End Namespace
