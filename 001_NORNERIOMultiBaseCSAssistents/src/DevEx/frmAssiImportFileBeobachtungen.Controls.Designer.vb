Namespace DevEx
Partial Class frmAssiImportFileBeobachtungen
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx

#Region "Datei"
    Friend WithEvents Page_File As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents cboDataTable As NORNERIO.Standard.Controls.DevEx.Eingabe

    Friend WithEvents rootFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_File As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataTable As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFile As DevExpress.XtraLayout.EmptySpaceItem
#End Region

#Region "Fundpunkt"
    Friend WithEvents Page_Fundpunkt As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFundpunkt As DevExpress.XtraLayout.LayoutControl

    Friend WithEvents txt_Standard_EPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents txt_Standard_Toleranz As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txt_FieldName_X As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_Y As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_EPSG As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_Toleranz As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_MTB As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_MTBQ As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_Rasterwert As NORNERIO.Standard.Controls.DevEx.Eingabe

    Friend WithEvents rootFundpunkt As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpStandardwerte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemStandardEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStandardToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grp_Fundpunkt As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFieldX As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldY As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldMTB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldMTBQ As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldRasterwert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFundpunkt As DevExpress.XtraLayout.EmptySpaceItem
#End Region

#Region "FundOrt"
    Friend WithEvents Page_Fundort As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFundort As DevExpress.XtraLayout.LayoutControl

    Friend WithEvents optOrtszuordnung_Keine As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optOrtszuordnung_Referenz As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optOrtszuordnung_Basisort As DevExpress.XtraEditors.CheckEdit

    Friend WithEvents txt_FieldName_Ortsbezeichnung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_OrtsbezeichnungZusatz As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_GUID_Ort As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_Biotop As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_Region As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txt_FieldName_Hoehe As NORNERIO.Standard.Controls.DevEx.Eingabe

    Friend WithEvents rootFundort As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOrtszuordnung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemOrtKeine As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtReferenz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtBasisort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpOrtsinformationen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFieldOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldOrtsbezeichnungZusatz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldGUIDOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFieldHoehe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFundort As DevExpress.XtraLayout.EmptySpaceItem
#End Region

#Region "Eigenschaften"
    Friend WithEvents Page_FieldMapping As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFieldMapping As DevExpress.XtraLayout.LayoutControl

    Friend WithEvents DataGrid_FieldMapping As NORNERIO.Standard.Controls.DevEx.GridEx

    Friend WithEvents rootFieldMapping As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_FieldMapping As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFieldMapping As DevExpress.XtraLayout.LayoutControlItem

#End Region

    Friend WithEvents Page_ReferenceMapping As DevExpress.XtraWizard.WizardPage

End Class
End Namespace
