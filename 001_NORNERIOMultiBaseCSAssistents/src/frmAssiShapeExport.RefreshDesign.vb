' Sets up the export wizard form for one export type. It first restores the last output path
' stored in the registry for that type, then wires the wizard pages into the sequence that type
' needs. The path is looked up by the Type value, and the page sequence is chosen by _ExportAssi.
' Each branch links pages through NextPage and PreviousPage, decides which page carries Finish,
' picks the start page, toggles page visibility and rewrites the window and file-page captions.
' Several branches call FillList before wiring. A branch assigns links and visibility only for the
' pages it names, so anything it leaves untouched keeps its earlier value.
Imports NORNERIO.Standard.BaseClasses

Partial Public Class frmAssiShapeExport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Zu überschreibenden Funktionen"
    ''' <summary>
    ''' Runs the two Select blocks in order, restoring the path first so txtShapeFile already holds
    ''' it when the pages are arranged. If any step throws, the remaining assignments are skipped
    ''' and the method returns without passing the exception on, leaving the form configured only up
    ''' to that step.
    ''' </summary>
    Private Sub RefreshDesign()
        Try
            ' A fresh clsRegistry is created per call. Every lookup below passes the same
            ' application and registry names and differs only in the value name, so each export
            ' type remembers its own last file.
            Dim objReg As New clsRegistry
            Select Case Type
                Case eExportAssiType.Excel_Beobachtungen
                    ' An empty string is the fallback passed for each lookup, so the path field
                    ' starts blank when nothing has been stored under that value name yet.
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportExcelFile", "")
                Case eExportAssiType.XML_Beobachtungen_GML
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportGMLFile", "")
                Case eExportAssiType.XML_Beobachtungen_GPX
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportGPXFile", "")
                Case eExportAssiType.XML_Beobachtungen_KML
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportKMLFile", "")
                Case eExportAssiType.XML_Beobachtungen_XML
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportXMLFile", "")
                Case eExportAssiType.XML_Beobachtungen_FloraMV
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportFloraMVFile", "")
                Case eExportAssiType.XML_Beobachtungen_FlorWin
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportFlorWinFile", "")
                Case eExportAssiType.Shape_BatBase
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_BatBase", "")
                Case eExportAssiType.Shape_Orte
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_Orte", "")
                Case eExportAssiType.Shape_Raster
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_Raster", "")
                Case eExportAssiType.Shape_Transponierte_Orte
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_Transponierte_Orte", "")
                Case eExportAssiType.Shape_Verbreitungsgebiet
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile_Verbreitungsgebiet", "")
                ' Any type not listed above, for example Shape_Beobachtungen, falls through to the
                ' generic LastExportShapeFile value, so all such types read one shared remembered
                ' path.
                Case Else
                    txtShapeFile.Value = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastExportShapeFile", "")
            End Select

            ' The page layout is chosen by _ExportAssi, not by the Type value used above. A value
            ' that matches no case leaves the wizard pages, captions and start page exactly as
            ' they were.
            Select Case _ExportAssi
                Case eExportAssiType.Shape_Orte
                    ' Shape_Orte makes ShapeFile the start page and disables Back there, so the
                    ' user cannot step back to the hidden Datasource page. Page_ShapeFile.NextPage
                    ' is not assigned in this branch, so the link it already holds decides what
                    ' follows it.
                    Call FillList()

                    'Seiten bestimmen
                    Page_ShapeFile.BackEnabled = False
                    ' Only the Referenzsystem-to-Elementauswahl link is set in both directions
                    ' here, and Elementauswahl carries Finish with Next disabled, making it the
                    ' last step.
                    Page_Referenzsystem.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_Referenzsystem

                    'Button bestimmen
                    Page_Elementauswahl.NextEnabled = False
                    Page_Elementauswahl.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_ShapeFile

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = False
                    Page_DataFilter.Visible = False
                    ' Visibility is set explicitly because other branches switch pages on, and a
                    ' property keeps whatever value was last assigned to it.
                    Page_Raster.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    ' Page_ShapeFile is the output-path page in every branch. Its title,
                    ' description and group heading, together with the window caption, are
                    ' rewritten per format so that one page serves Shape, Excel, GML, KML, XML,
                    ' GPX, FloraMV and FlorWin output.
                    Me.Text = "Shape-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe Shape-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe Shape-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe Shape-Datei festlegen"

                Case eExportAssiType.Excel_Beobachtungen
                    ' The Excel chain is Datasource, ShapeFile, Elementauswahl,
                    ' Properties_Herausgabe. Referenzsystem is not linked in, and Finish sits on
                    ' Properties_Herausgabe with Next disabled there.
                    Call FillList()

                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_ShapeFile
                    Page_Elementauswahl.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Elementauswahl

                    'Button bestimmen
                    Page_Properties_Herausgabe.NextEnabled = False
                    Page_Properties_Herausgabe.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    ' Back is re-enabled on ShapeFile because the Shape_Orte branch disables it
                    ' when ShapeFile is the start page.
                    Page_ShapeFile.BackEnabled = True
                    ' chkUseHerausgabe is hidden for Excel even though the Herausgabe properties
                    ' page is part of this chain.
                    chkUseHerausgabe.Visible = False

                    Me.Text = "Microsoft Excel-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe Microsoft Excel-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe Microsoft Excel-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe Microsoft Excel-Datei festlegen"

                Case eExportAssiType.Shape_Beobachtungen
                    ' Shape_Beobachtungen builds the longest chain in this method, six pages:
                    ' Datasource, ShapeFile, Referenzsystem, Elementauswahl, Properties_Herausgabe
                    ' and Raster_Beobachtungen, with Finish on the last.
                    Call FillList()

                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Referenzsystem
                    Page_Referenzsystem.PreviousPage = Page_ShapeFile
                    Page_Referenzsystem.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_Referenzsystem
                    Page_Elementauswahl.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Elementauswahl
                    Page_Properties_Herausgabe.NextPage = Page_Raster_Beobachtungen
                    Page_Raster_Beobachtungen.PreviousPage = Page_Properties_Herausgabe

                    'Button bestimmen
                    Page_Raster_Beobachtungen.NextEnabled = False
                    Page_Raster_Beobachtungen.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    ' Raster_Beobachtungen must be made visible here because every other branch
                    ' hides it.
                    Page_Raster_Beobachtungen.Visible = True

                    Page_ShapeFile.BackEnabled = True
                    chkUseHerausgabe.Visible = True

                    Me.Text = "Shape-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe Shape-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe Shape-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe Shape-Datei festlegen"

                Case eExportAssiType.Shape_BatBase
                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_DataFilter
                    Page_DataFilter.PreviousPage = Page_Datasource
                    Page_DataFilter.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_DataFilter
                    Page_ShapeFile.NextPage = Page_Referenzsystem
                    Page_Referenzsystem.PreviousPage = Page_ShapeFile
                    Page_Referenzsystem.NextPage = Page_Properties_BatBase

                    'Button bestimmen
                    Page_Elementauswahl.NextEnabled = False
                    Page_Elementauswahl.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    ' DataFilter is shown only in this branch; all other branches hide it.
                    Page_DataFilter.Visible = True
                    Page_Raster.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Page_ShapeFile.BackEnabled = True

                    Me.Text = "Shape-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe Shape-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe Shape-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe Shape-Datei festlegen"

                Case eExportAssiType.Shape_Transponierte_Orte
                    ' Transponierte_Orte inserts its own properties page between Referenzsystem
                    ' and Elementauswahl, giving Datasource, ShapeFile, Referenzsystem,
                    ' Properties_Transponierte_Orte, Elementauswahl.
                    Call FillList()

                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Referenzsystem
                    Page_Referenzsystem.PreviousPage = Page_ShapeFile
                    Page_Referenzsystem.NextPage = Page_Properties_Transponierte_Orte
                    Page_Properties_Transponierte_Orte.PreviousPage = Page_Referenzsystem
                    Page_Properties_Transponierte_Orte.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_Properties_Transponierte_Orte

                    'Button bestimmen
                    Page_Properties_Transponierte_Orte.NextEnabled = True
                    Page_Properties_Transponierte_Orte.FinishEnabled = False
                    Page_Elementauswahl.NextEnabled = False
                    Page_Elementauswahl.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Me.Text = "Shape-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe Shape-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe Shape-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe Shape-Datei festlegen"

                Case eExportAssiType.Shape_Raster
                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Referenzsystem
                    Page_Referenzsystem.PreviousPage = Page_ShapeFile
                    Page_Referenzsystem.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Referenzsystem
                    Page_Properties_Herausgabe.NextPage = Page_Raster
                    Page_Raster.PreviousPage = Page_Properties_Herausgabe

                    'Button bestimmen
                    Page_Raster.NextEnabled = False
                    Page_Raster.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = True
                    Page_Raster_Beobachtungen.Visible = False
                    ' Elementauswahl is not part of this chain and is hidden. This method only
                    ' ever sets Page_Elementauswahl.Visible to False, here and for
                    ' Verbreitungsgebiet, and never to True.
                    Page_Elementauswahl.Visible = False

                    Page_ShapeFile.BackEnabled = True
                    chkUseHerausgabe.Visible = True

                    Me.Text = "Shape-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe Shape-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe Shape-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe Shape-Datei festlegen"

                Case eExportAssiType.Shape_Verbreitungsgebiet
                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Referenzsystem
                    Page_Referenzsystem.PreviousPage = Page_ShapeFile
                    Page_Referenzsystem.NextPage = Page_Properties_Verbreitungsgebiet
                    Page_Properties_Verbreitungsgebiet.PreviousPage = Page_Referenzsystem

                    'Button bestimmen
                    Page_Properties_Verbreitungsgebiet.NextEnabled = False
                    Page_Properties_Verbreitungsgebiet.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Elementauswahl.Visible = False
                    Page_Raster.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Page_ShapeFile.BackEnabled = True

                    Me.Text = "Shape-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe Shape-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe Shape-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe Shape-Datei festlegen"

                Case eExportAssiType.XML_Beobachtungen_GML
                    ' GML and XML use the same five-page chain: Datasource, ShapeFile,
                    ' Referenzsystem, Elementauswahl, Properties_Herausgabe, with Finish on the
                    ' last page.
                    Call FillList()

                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Referenzsystem
                    Page_Referenzsystem.PreviousPage = Page_ShapeFile
                    Page_Referenzsystem.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_Referenzsystem
                    Page_Elementauswahl.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Elementauswahl

                    'Button bestimmen
                    Page_Properties_Herausgabe.NextEnabled = False
                    Page_Properties_Herausgabe.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Page_ShapeFile.BackEnabled = True
                    ' Referenzsystem is shown explicitly here because the KML, GPX, FloraMV and
                    ' FlorWin branches hide it. The other branches that link it leave its
                    ' visibility as it was.
                    Page_Referenzsystem.Visible = True
                    chkUseHerausgabe.Visible = True

                    Me.Text = "GML-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe GML-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe GML-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe GML-Datei festlegen"

                Case eExportAssiType.XML_Beobachtungen_KML
                    ' KML leaves Referenzsystem out of the chain (Datasource, ShapeFile,
                    ' Elementauswahl, Properties_Herausgabe) and hides that page.
                    Call FillList()

                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_ShapeFile
                    Page_Elementauswahl.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Elementauswahl

                    'Button bestimmen
                    Page_Properties_Herausgabe.NextEnabled = False
                    Page_Properties_Herausgabe.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    Page_Referenzsystem.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Page_ShapeFile.BackEnabled = True
                    chkUseHerausgabe.Visible = True

                    Me.Text = "KML-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe KML-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe KML-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe KML-Datei festlegen"

                Case eExportAssiType.XML_Beobachtungen_XML
                    Call FillList()

                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Referenzsystem
                    Page_Referenzsystem.PreviousPage = Page_ShapeFile
                    Page_Referenzsystem.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_Referenzsystem
                    Page_Elementauswahl.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Elementauswahl

                    'Button bestimmen
                    Page_Properties_Herausgabe.NextEnabled = False
                    Page_Properties_Herausgabe.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Page_ShapeFile.BackEnabled = True
                    Page_Referenzsystem.Visible = True
                    chkUseHerausgabe.Visible = True

                    Me.Text = "XML-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe XML-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe XML-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe XML-Datei festlegen"

                Case eExportAssiType.XML_Beobachtungen_GPX
                    ' GPX is wired like KML, with Referenzsystem left out of the chain and hidden.
                    Call FillList()

                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_ShapeFile
                    Page_Elementauswahl.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Elementauswahl

                    'Button bestimmen
                    Page_Properties_Herausgabe.NextEnabled = False
                    Page_Properties_Herausgabe.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    Page_Referenzsystem.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Page_ShapeFile.BackEnabled = True
                    chkUseHerausgabe.Visible = True

                    Me.Text = "GPX-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe GPX-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe GPX-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe GPX-Datei festlegen"

                Case eExportAssiType.XML_Beobachtungen_FloraMV
                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_ShapeFile
                    Page_Elementauswahl.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Elementauswahl

                    'Button bestimmen
                    Page_ShapeFile.NextEnabled = False
                    ' Next is disabled and Finish enabled on ShapeFile, so the wizard ends at the
                    ' file page and the links to Elementauswahl and Herausgabe above are not
                    ' reached through the Next button.
                    Page_ShapeFile.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    Page_Referenzsystem.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Page_ShapeFile.BackEnabled = True
                    ' chkUseHerausgabe is hidden for both FloraMV and FlorWin.
                    chkUseHerausgabe.Visible = False

                    Me.Text = "FloraMV-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe FloraMV-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe FloraMV-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe FloraMV-Datei festlegen"

                Case eExportAssiType.XML_Beobachtungen_FlorWin
                    'Seiten bestimmen
                    Page_Datasource.NextPage = Page_ShapeFile
                    Page_ShapeFile.PreviousPage = Page_Datasource
                    Page_ShapeFile.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_ShapeFile
                    Page_Elementauswahl.NextPage = Page_Properties_Herausgabe
                    Page_Properties_Herausgabe.PreviousPage = Page_Elementauswahl

                    'Button bestimmen
                    Page_ShapeFile.NextEnabled = False
                    Page_ShapeFile.FinishEnabled = True

                    ' Startseite bestimmen
                    WizardControl.SelectedPage = Page_Datasource

                    ' nicht benötigte Seiten des Wizards verbergen
                    Page_Datasource.Visible = True
                    Page_DataFilter.Visible = False
                    Page_Raster.Visible = False
                    Page_Referenzsystem.Visible = False
                    Page_Raster_Beobachtungen.Visible = False

                    Page_ShapeFile.BackEnabled = True
                    chkUseHerausgabe.Visible = False

                    Me.Text = "FlorWin-Datei exportieren"
                    Page_ShapeFile.Description = "Legen Sie den Pfad zur Ausgabe FlorWin-Datei fest."
                    Page_ShapeFile.Title = "Ausgabe FlorWin-Datei auswählen"
                    grpShapeFile.Values.Heading = "Ausgabe FlorWin-Datei festlegen"

            End Select
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
