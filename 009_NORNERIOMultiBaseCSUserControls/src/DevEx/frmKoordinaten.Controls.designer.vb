Namespace DevEx

Partial Class frmKoordinaten
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Verorten As DevExpress.XtraWizard.WizardPage
    Friend WithEvents TabEingabeart As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents Page_Koordinaten As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents lcKoordinaten As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboEPSG1 As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents txtRechtswert As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtHochwert As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootKoordinaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpKoordinaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemEPSG1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRechtswert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHochwert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerKoordinaten As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_GeoKoordinaten As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents lcGeoKoordinaten As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboEPSG2 As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents cboEingabeTyp As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtBreite As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLaenge As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdInsertCoordsFromClipboard As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdInsertCoordsFromLocation As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rootGeoKoordinaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGeoKoordinaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemEPSG2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEingabeTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBreite As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLaenge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemClipboard As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLocation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerGeoKoordinaten As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_TK25Raster As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents lcTK25Raster As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtTK25MTB As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents optTK25RasterKein As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optTK25RasterQuadrant As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboTK25MTBQ As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents optTK25RasterRaster As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtTK25Raster As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents optTK25RasterMinutenraster As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboTK25MinutenrasterMTBQ As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboTK25MinutenRaster As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboTK25MinutenRasterModus As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents optTK25Mattfeld As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtTK25Mattfeld As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootTK25Raster As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpTK25Raster As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTK25MTB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpTK25Feinraster As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTK25RasterKein As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTK25RasterQuadrant As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTK25MTBQ As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTK25RasterRaster As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTK25Raster As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTK25RasterMinutenraster As DevExpress.XtraLayout.LayoutControlItem
End Class

End Namespace
