' Configures the export wizard form for one export type. It fills the output path box with the
' path last used for that type, resets every wizard page to a common navigation state, and then
' builds the page chain, start page, finish page, window title and visible options for the chosen
' type. The path lookup is keyed on Type, while the page layout is keyed on _ExportAssi, so both
' must hold the intended export type before RefreshDesign runs. Inside each branch the pages are
' linked with FolgeseiteSetzen before SeiteZeigen shows the first page, and only the page that
' ends the chain gets AllowFinish.
Imports NORNERIO.Standard
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
Partial Public Class frmAssiExportShape
  Inherits NORNERIO.Standard.Controls.DevEx.frmBase


#Region "Seite Grundeinstellungen"

  ''' <summary>
  ''' Rebuilds the wizard state in one pass. Every branch below starts from the same reset, and
  ''' every listed branch sets its own title, captions and layer name visibility, so branches need
  ''' not undo each other when the method is called again with another export type.
  ''' </summary>
  Private Sub RefreshDesign()
    ' Das Design des Assistenten wird neu aufgebaut.
    Select Case Type
      Case eExportAssiType.Excel_Beobachtungen
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportExcelFile", "")
      Case eExportAssiType.MDB_Beobachtungen
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportAccessFile", "")
      Case eExportAssiType.XML_Beobachtungen_GML
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportGMLFile", "")
      Case eExportAssiType.XML_Beobachtungen_GPX
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportGPXFile", "")
      Case eExportAssiType.XML_Beobachtungen_KML
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportKMLFile", "")
      Case eExportAssiType.XML_Beobachtungen_XML
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXMLFile", "")
      Case eExportAssiType.XML_Beobachtungen_FloraMV
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportFloraMVFile", "")
      Case eExportAssiType.XML_Beobachtungen_FlorWin
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportFlorWinFile", "")
      Case eExportAssiType.XML_Beobachtungen_Ornitho
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportOrnithoFile", "")
      Case eExportAssiType.XML_Beobachtungen_Samson
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportSamsonFile", "")
      ' The shape based types each use a suffixed key such as LastExportShapeFile_Orte, kept apart
      ' from the generic key used by Case Else.
      Case eExportAssiType.Shape_BatBase
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_BatBase", "")
      Case eExportAssiType.Shape_Orte
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_Orte", "")
      Case eExportAssiType.Shape_Raster
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_Raster", "")
      Case eExportAssiType.Shape_Transponierte_Orte
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_Transponierte_Orte", "")
      Case eExportAssiType.Shape_Verbreitungsgebiet
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_Verbreitungsgebiet", "")
      Case eExportAssiType.PictureDocuments
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportMBFilesFile", "")
      ' The two GeoPackage types use separate entries, so an observation export and a places
      ' export each remember their own file.
      Case eExportAssiType.GeoPackage_Beobachtungen
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportGeoPackage", "")
      Case eExportAssiType.GeoPackage_Orte
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportGeoPackage_Orte", "")
      ' Every type not listed above, for example Shape_Beobachtungen, shares the generic
      ' LastExportShapeFile entry.
      Case Else
        Me.txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile", "")
    End Select

    ' Hidden and unchecked before the branch. Only the Excel and Shape_Beobachtungen branches show
    ' it again, and only when the application type is Atlas_Kartierung. In every other case the
    ' option is both invisible and off, so a tick left from an earlier call does not stay hidden.
    Me.itemAddWorkerItems.Visibility = LayoutVisibility.Never
    Me.chkAddWorkerItems.Checked = False

    ' The reset comes before any FolgeseiteSetzen call below, so each branch lays its chain on the
    ' reset sequence rather than on links left from an earlier call.
    Me.WizardControl.SeitenfolgeLeeren()
    Me.WizardControl.FertigSelbstSteuern = True
    Me.WizardControl.HilfeSichtbar = True

    ' Baseline for every page: no Finish, with Next and Back allowed. Branches then turn off Next
    ' and turn on Finish only on the last page of their chain. They turn off Back only where the
    ' flow starts on Page_ShapeFile instead of the data source page.
    For Each lPage As DevExpress.XtraWizard.BaseWizardPage In Me.WizardControl.Pages
      lPage.AllowFinish = False
      lPage.AllowNext = True
      lPage.AllowBack = True
    Next

    ' This Select tests _ExportAssi, not Type. Each branch links pages in pairs with
    ' FolgeseiteSetzen(from, to) and then shows its start page. There is no Case Else, so a value
    ' not listed here leaves the wizard with the reset sequence, no page shown by this method, and
    ' the previous title and captions.
    Select Case _ExportAssi

      ' Starts directly on Page_ShapeFile with Back disabled because it is the first page shown.
      ' Only Referenzsystem to Elementauswahl is linked here, and Elementauswahl is the finish
      ' page.
      Case eExportAssiType.Shape_Orte
        ' FillList runs in exactly those branches whose chain includes Page_Elementauswahl.
        Me.FillList()
        Me.Page_ShapeFile.AllowBack = False

        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Elementauswahl)
        Me.Page_Elementauswahl.AllowNext = False
        Me.Page_Elementauswahl.AllowFinish = True

        ' As in every branch, the start page is shown only after the page links and finish flags
        ' are set.
        Me.WizardControl.SeiteZeigen(Me.Page_ShapeFile)
        Me.Text = "Shape-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Shape-Datei"

        ' The layer name field is shown only in the two GeoPackage branches.
        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Same navigation as Shape_Orte. It differs only in the captions and in showing the layer
      ' name field.
      Case eExportAssiType.GeoPackage_Orte
        Me.FillList()
        Me.Page_ShapeFile.AllowBack = False

        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Elementauswahl)
        Me.Page_Elementauswahl.AllowNext = False
        Me.Page_Elementauswahl.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_ShapeFile)
        Me.Text = "Geopackage exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei und den Layernamen fest."
        Me.grpShapeFile.Text = "Ausgabe Geopackage-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Always

      ' Chain: Datasource, ShapeFile, Referenzsystem, Elementauswahl, Properties_Herausgabe, with
      ' Finish only on the last of these.
      Case eExportAssiType.Excel_Beobachtungen
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Elementauswahl)
        Me.WizardControl.FolgeseiteSetzen(Page_Elementauswahl, Page_Properties_Herausgabe)

        ' Next off and Finish on make Properties_Herausgabe the end of this chain. The earlier
        ' pages keep the baseline Next from the loop above.
        Me.Page_Properties_Herausgabe.AllowNext = False
        Me.Page_Properties_Herausgabe.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        ' This method only ever sets this box visible and never hides it. In branches that skip
        ' this line, the box keeps whatever visibility it had before.
        Me.chkUseHerausgabe.Visible = True

        Me.Text = "Microsoft Excel-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Microsoft Excel-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

        ' The worker items option appears only for Atlas_Kartierung. In other application types it
        ' stays hidden and unchecked from the reset above.
        If _App.Version.AppType = clsEnums.eAppType.Atlas_Kartierung Then
          Me.itemAddWorkerItems.Visibility = LayoutVisibility.Always
        End If

      ' Same chain as Excel. The worker items option is set hidden again here, which matches the
      ' reset.
      Case eExportAssiType.MDB_Beobachtungen
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Elementauswahl)
        Me.WizardControl.FolgeseiteSetzen(Page_Elementauswahl, Page_Properties_Herausgabe)

        Me.Page_Properties_Herausgabe.AllowNext = False
        Me.Page_Properties_Herausgabe.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.chkUseHerausgabe.Visible = True

        Me.Text = "Microsoft Access-Datenbank exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Microsoft Access-Datenbank"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

        Me.itemAddWorkerItems.Visibility = LayoutVisibility.Never

      ' Worked example: for Shape_Beobachtungen the user goes through Datasource, ShapeFile,
      ' Referenzsystem, Elementauswahl, Properties_Herausgabe and Raster_Beobachtungen, and only
      ' the last of these offers Finish. In Atlas_Kartierung the worker items option is shown as
      ' well.
      Case eExportAssiType.Shape_Beobachtungen
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Elementauswahl)
        Me.WizardControl.FolgeseiteSetzen(Page_Elementauswahl, Page_Properties_Herausgabe)
        Me.WizardControl.FolgeseiteSetzen(Page_Properties_Herausgabe, Page_Raster_Beobachtungen)

        Me.Page_Raster_Beobachtungen.AllowNext = False
        Me.Page_Raster_Beobachtungen.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.chkUseHerausgabe.Visible = True

        Me.Text = "Shape-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Shape-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

        If _App.Version.AppType = clsEnums.eAppType.Atlas_Kartierung Then
          Me.itemAddWorkerItems.Visibility = LayoutVisibility.Always
        End If

      ' Same six page chain as Shape_Beobachtungen, with the layer name field shown and the worker
      ' items option left hidden.
      Case eExportAssiType.GeoPackage_Beobachtungen
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Elementauswahl)
        Me.WizardControl.FolgeseiteSetzen(Page_Elementauswahl, Page_Properties_Herausgabe)
        Me.WizardControl.FolgeseiteSetzen(Page_Properties_Herausgabe, Page_Raster_Beobachtungen)

        Me.Page_Raster_Beobachtungen.AllowNext = False
        Me.Page_Raster_Beobachtungen.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.chkUseHerausgabe.Visible = True

        Me.Text = "Geopackage exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei und den Layernamen fest."
        Me.grpShapeFile.Text = "Ausgabe Geopackage-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Always

      ' Adds Page_DataFilter after the data source and ends on Page_Properties_BatBase. There is
      ' no element selection page, so FillList is not called.
      Case eExportAssiType.Shape_BatBase
        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_DataFilter)
        Me.WizardControl.FolgeseiteSetzen(Page_DataFilter, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Properties_BatBase)

        Me.Page_Properties_BatBase.AllowNext = False
        Me.Page_Properties_BatBase.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.Text = "BatBase-Shape-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Shape-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Here the element selection page comes after the properties page.
      ' Properties_Transponierte_Orte is therefore given Next on and Finish off, and
      ' Elementauswahl becomes the finish page.
      Case eExportAssiType.Shape_Transponierte_Orte
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Properties_Transponierte_Orte)

        Me.WizardControl.FolgeseiteSetzen(Page_Properties_Transponierte_Orte, Page_Elementauswahl)

        Me.Page_Properties_Transponierte_Orte.AllowNext = True
        Me.Page_Properties_Transponierte_Orte.AllowFinish = False

        Me.Page_Elementauswahl.AllowNext = False
        Me.Page_Elementauswahl.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Text = "Transponierte Liste exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Shape-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Ends on Page_Raster after the Herausgabe properties page, with no element selection page
      ' and no FillList.
      Case eExportAssiType.Shape_Raster
        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Properties_Herausgabe)
        Me.WizardControl.FolgeseiteSetzen(Page_Properties_Herausgabe, Page_Raster)

        Me.Page_Raster.AllowNext = False
        Me.Page_Raster.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.chkUseHerausgabe.Visible = True


        Me.Text = "Raster-Shape-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Shape-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Shortest map chain: Datasource, ShapeFile and Referenzsystem, then the finish page
      ' Page_Properties_Verbreitungsgebiet.
      Case eExportAssiType.Shape_Verbreitungsgebiet
        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Properties_Verbreitungsgebiet)

        Me.Page_Properties_Verbreitungsgebiet.AllowNext = False
        Me.Page_Properties_Verbreitungsgebiet.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.Text = "Verbreitungsgebiet exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Shape-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' GML keeps the reference system page, unlike the KML and GPX branches below.
      Case eExportAssiType.XML_Beobachtungen_GML
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Elementauswahl)
        Me.WizardControl.FolgeseiteSetzen(Page_Elementauswahl, Page_Properties_Herausgabe)

        Me.Page_Properties_Herausgabe.AllowNext = False
        Me.Page_Properties_Herausgabe.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.chkUseHerausgabe.Visible = True

        Me.Text = "GML-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe GML-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' KML skips Page_Referenzsystem: ShapeFile links straight to Elementauswahl.
      Case eExportAssiType.XML_Beobachtungen_KML
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Elementauswahl)
        Me.WizardControl.FolgeseiteSetzen(Page_Elementauswahl, Page_Properties_Herausgabe)

        Me.Page_Properties_Herausgabe.AllowNext = False
        Me.Page_Properties_Herausgabe.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.chkUseHerausgabe.Visible = True

        Me.Text = "KML-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe KML-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Same five page chain as GML and Excel.
      Case eExportAssiType.XML_Beobachtungen_XML
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Elementauswahl)
        Me.WizardControl.FolgeseiteSetzen(Page_Elementauswahl, Page_Properties_Herausgabe)

        Me.Page_Properties_Herausgabe.AllowNext = False
        Me.Page_Properties_Herausgabe.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.chkUseHerausgabe.Visible = True

        Me.Text = "XML-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe XML-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Like KML, GPX links ShapeFile directly to Elementauswahl without a reference system page.
      Case eExportAssiType.XML_Beobachtungen_GPX
        Me.FillList()

        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Elementauswahl)
        Me.WizardControl.FolgeseiteSetzen(Page_Elementauswahl, Page_Properties_Herausgabe)

        Me.Page_Properties_Herausgabe.AllowNext = False
        Me.Page_Properties_Herausgabe.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.chkUseHerausgabe.Visible = True

        Me.Text = "GPX-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe GPX-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Two page flow: after the data source, Page_ShapeFile itself is the finish page, so its
      ' Next is turned off.
      Case eExportAssiType.XML_Beobachtungen_FloraMV
        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)

        Me.Page_ShapeFile.AllowNext = False
        Me.Page_ShapeFile.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.Text = "FloraMV-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe FloraMV-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Same two page flow as FloraMV, ending on Page_ShapeFile.
      Case eExportAssiType.PictureDocuments
        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)

        Me.Page_ShapeFile.AllowNext = False
        Me.Page_ShapeFile.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True

        Me.Text = "Bilder und Dokumente exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabedatei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Three pages with no reference system or element selection. Back on Properties_Herausgabe
      ' is set here again, which matches the baseline.
      Case eExportAssiType.XML_Beobachtungen_FlorWin
        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Properties_Herausgabe)

        Me.Page_Properties_Herausgabe.AllowNext = False
        Me.Page_Properties_Herausgabe.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True
        Me.Page_Properties_Herausgabe.AllowBack = True

        Me.Text = "FlorWin-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe FlorWin-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Same three page flow as FlorWin.
      Case eExportAssiType.XML_Beobachtungen_Ornitho
        Me.WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Properties_Herausgabe)

        Me.Page_Properties_Herausgabe.AllowNext = False
        Me.Page_Properties_Herausgabe.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_Datasource)

        Me.Page_ShapeFile.AllowBack = True
        Me.Page_Properties_Herausgabe.AllowBack = True

        Me.Text = "Ornitho-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Ornitho-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

      ' Like the two Orte branches, Samson starts on Page_ShapeFile with Back disabled. It links
      ' ShapeFile to Referenzsystem and then to the finish page Page_Samson, without FillList.
      Case eExportAssiType.XML_Beobachtungen_Samson
        Me.WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_Referenzsystem)
        Me.WizardControl.FolgeseiteSetzen(Page_Referenzsystem, Page_Samson)

        Me.Page_Samson.AllowNext = False
        Me.Page_Samson.AllowFinish = True

        Me.WizardControl.SeiteZeigen(Me.Page_ShapeFile)

        Me.Page_ShapeFile.AllowBack = False

        Me.Text = "Samson-Datei exportieren"
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.grpShapeFile.Text = "Ausgabe Samson-Datei"

        Me.itemLayerName.Visibility = LayoutVisibility.Never

    End Select

  End Sub

#End Region


End Class
End Namespace
