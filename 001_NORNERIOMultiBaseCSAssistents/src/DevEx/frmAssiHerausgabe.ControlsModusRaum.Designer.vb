Namespace DevEx
Partial Public Class frmAssiHerausgabe
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Friend WithEvents Wizzard As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Modus As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcModus As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboModus As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtModusInfo As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents rootModus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpModus As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemModusInfo As DevExpress.XtraLayout.LayoutControlItem

    Friend WithEvents Page_MTB As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMTB As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtMTB As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboMTBQ As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cmdMTBAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lstMTB As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents rootMTB As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMTBAdd As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemMTB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMTBQ As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMTBAdd As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMTBAdd As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpMTBListe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemMTBListe As DevExpress.XtraLayout.LayoutControlItem

    Friend WithEvents Page_Geometriequelle As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcGeoQuelle As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optRaeumlicherFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optShapeFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootGeoQuelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGeoQuelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemRaeumlicherFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeFileOption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerGeoQuelle As DevExpress.XtraLayout.EmptySpaceItem

    Friend WithEvents Page_Shape_Datei As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcShapeDatei As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents cboEPSGFilterShape As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents optAllShapes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optSingleShapes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootShapeDatei As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpShapeDatei As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemShapeFilePfad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEPSGFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpPolygonauswahl As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemAllShapes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSingleShapes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerPolygonauswahl As DevExpress.XtraLayout.EmptySpaceItem

    Friend WithEvents Page_Shape_Feld_Wert As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFeldWert As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboShapeField As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboShapeValue As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents rootFeldWert As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFeldWert As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemShapeField As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeValue As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFeldWert As DevExpress.XtraLayout.EmptySpaceItem

    Friend WithEvents Page_RaemlicherFilter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcRaeumlich As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtSpatialQuery As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rootRaeumlich As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpRaeumlich As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSpatialQuery As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerRaeumlich As DevExpress.XtraLayout.EmptySpaceItem

    Friend WithEvents Page_Puffer As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcPuffer As DevExpress.XtraLayout.LayoutControl
End Class
End Namespace
