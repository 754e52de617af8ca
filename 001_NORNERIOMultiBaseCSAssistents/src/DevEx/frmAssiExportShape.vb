' Holds the designer-side controls of a multi-page wizard form, grouped page by page. The pages
' cover the data source choice, a data filter with period mode, winter start and end and ringing
' and recovery inputs, a shape file target with a worker-items option, an EPSG reference system, a
' year range and element selection. Each page pairs a LayoutControl with a root group, inner
' groups, one layout item per editor and a trailing empty space item. Controls are declared
' WithEvents, so methods of the class can bind to their events through Handles clauses.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports ICSharpCode.SharpZipLib.Zip
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraLayout

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAssiExportShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Wizard that hosts the Page_ fields below as its steps.
    ''' </summary>
    Friend WithEvents WizardControl As WizardEx
    Friend WithEvents Page_Datasource As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatasource As LayoutControl
    ''' <summary>
    ''' These two check edits sit in the same layout group, grpDatenquelle, as the source options.
    ''' </summary>
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDatasource As LayoutControlGroup
    Friend WithEvents grpDatenquelle As LayoutControlGroup
    Friend WithEvents itemFilter As LayoutControlItem
    Friend WithEvents itemDataBase As LayoutControlItem
    Friend WithEvents leerDatasource As EmptySpaceItem

    Friend WithEvents Page_DataFilter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDataFilter As LayoutControl
    ''' <summary>
    ''' Period mode input laid out in grpWinterquartier together with the winter start and end
    ''' fields.
    ''' </summary>
    Friend WithEvents cboZeitraumModus As Eingabe
    Friend WithEvents txtWinterStart As Eingabe
    Friend WithEvents txtWinterEnde As Eingabe
    Friend WithEvents cboBeringung As Eingabe
    Friend WithEvents cboWiederfund As Eingabe
    Friend WithEvents rootDataFilter As LayoutControlGroup
    Friend WithEvents grpWinterquartier As LayoutControlGroup
    Friend WithEvents itemZeitraumModus As LayoutControlItem
    Friend WithEvents itemWinterStart As LayoutControlItem
    Friend WithEvents itemWinterEnde As LayoutControlItem
    Friend WithEvents grpZeitraumDaten As LayoutControlGroup
    Friend WithEvents itemBeringung As LayoutControlItem
    Friend WithEvents itemWiederfund As LayoutControlItem
    Friend WithEvents leerDataFilter As EmptySpaceItem

    Friend WithEvents Page_ShapeFile As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcShapeFile As LayoutControl
    ''' <summary>
    ''' File dialog editor for the shape file path, placed through itemShapeFile.
    ''' </summary>
    Friend WithEvents txtShapeFile As EingabeFileDialog
    Friend WithEvents chkAddWorkerItems As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootShapeFile As LayoutControlGroup
    Friend WithEvents grpShapeFile As LayoutControlGroup
    Friend WithEvents itemShapeFile As LayoutControlItem
    Friend WithEvents itemLayerName As LayoutControlItem
    Friend WithEvents itemAddWorkerItems As LayoutControlItem
    Friend WithEvents leerShapeFile As EmptySpaceItem

    Friend WithEvents Page_Referenzsystem As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcReferenzsystem As LayoutControl
    ''' <summary>
    ''' EPSG combo from the GIS controls library for choosing the coordinate reference system.
    ''' </summary>
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents rootReferenzsystem As LayoutControlGroup
    Friend WithEvents grpReferenzsystem As LayoutControlGroup
    Friend WithEvents itemEPSG As LayoutControlItem
    Friend WithEvents leerReferenzsystem As EmptySpaceItem

    Friend WithEvents Page_Properties_Transponierte_Orte As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcTransponiert As LayoutControl
    ''' <summary>
    ''' Year range inputs for the transposed-places page, laid out in grpTransponiert.
    ''' </summary>
    Friend WithEvents txtJahrVon As Eingabe
    Friend WithEvents txtJahrBis As Eingabe
    Friend WithEvents rootTransponiert As LayoutControlGroup
    Friend WithEvents grpTransponiert As LayoutControlGroup
    Friend WithEvents itemJahrVon As LayoutControlItem
    Friend WithEvents itemJahrBis As LayoutControlItem
    Friend WithEvents leerTransponiert As EmptySpaceItem

    Friend WithEvents Page_Elementauswahl As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcElementauswahl As LayoutControl
    ''' <summary>
    ''' Memo editor for standard fields, placed beside the tree list item on the element selection
    ''' page.
    ''' </summary>
    Friend WithEvents txtStandardFields As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents rootElementauswahl As LayoutControlGroup
    Friend WithEvents itemTreeListView As LayoutControlItem
    Friend WithEvents itemStandardFields As LayoutControlItem

    Friend WithEvents Page_Properties_BatBase As DevExpress.XtraWizard.WizardPage

    Friend WithEvents leerSamson As EmptySpaceItem

    ''' <summary>
    ''' Private and not WithEvents, so no Handles clause can bind to this application object; it is
    ''' set and read only inside the class.
    ''' </summary>
    Private _App As Global.NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Private _Fields As Global.NORNERIO.MultiBaseCS.BaseClasses.clsShapeFieldList

    ''' <summary>
    ''' Tree list column references kept outside the designer's WithEvents set, so column logic in
    ''' the class reaches them directly.
    ''' </summary>
    Private _colFeld As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private _colZiel As DevExpress.XtraTreeList.Columns.TreeListColumn

End Class
End Namespace
