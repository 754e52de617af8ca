Partial Class frmAssiAnalysis
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region " Properties "
    Private _AnalysisType As BaseClasses.clsEnums.eAnalysisType = BaseClasses.clsEnums.eAnalysisType.Undefined
    Private _App As BaseClasses.clsApplication = Nothing
    Private _ShapeFilePath As String = ""
    Private _ShapeFile As BaseClasses.clsShapeFile = Nothing
#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Initialisierung
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _App = Application

        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .HelpButton.Text = "&Hilfe"
            .HelpButton.Visible = True
            .HelpButton.Enabled = True
        End With

        Page_Datasource.HelpVisible = True
        Page_GroupList.HelpVisible = True
        Page_GroupListOptions.HelpVisible = True
        Page_RasterAuswertung.HelpVisible = True
        Page_Rasterfrequenz.HelpVisible = True
        Page_Orogramm.HelpVisible = True
        Page_ShapeElements.HelpVisible = True
        Page_ShapeFields.HelpVisible = True
        Page_ShapeFile.HelpVisible = True

        Page_Datasource.HelpEnabled = True
        Page_GroupList.HelpEnabled = True
        Page_GroupListOptions.HelpEnabled = True
        Page_RasterAuswertung.HelpEnabled = True
        Page_Rasterfrequenz.HelpEnabled = True
        Page_Orogramm.HelpEnabled = True
        Page_ShapeElements.HelpEnabled = True
        Page_ShapeFields.HelpEnabled = True
        Page_ShapeFile.HelpEnabled = True

        With Page_GroupList
            .Description = "Legen Sie hier die auszugebenden Felder für die Auswertung fest."
            .Title = "Ausgabeoptionen"
        End With
        With Page_GroupListOptions
            .Description = "Legen Sie hier weitere Optionen fest."
            .Title = "Weitere Optionen"
        End With
        With Page_Datasource
            .Description = "Legen Sie die Datenquelle für die Auswertung fest."
            .Title = "Datenquelle festlegen"
        End With
        With Page_Rasterfrequenz
            .Description = "Legen Sie die Parameter für die Auswertung fest."
            .Title = "Rasterfrequenzberechnung"
        End With
        With Page_RasterAuswertung
            .Description = "Legen Sie die Parameter für die Auswertung fest."
            .Title = "Rasterauswertung"
        End With
        With Page_Orogramm
            .Description = "Legen Sie die Parameter für die Auswertung fest."
            .Title = "Orogramm"
        End With
        With Page_ShapeFile
            .Description = "Legen Sie hier die Polygon-Shape-Datei mit den Geometriedaten fest." & vbCrLf & "Legen Sie außerdem fest, welches Attributfeld für die Elementauswahl verwendet werden soll."
            .Title = "Polygon-Shape-Datei auswählen"
        End With
        With Page_ShapeElements
            .Description = "Legen Sie hier fest, welche Elemente der Polygon-Shape-Datei verwendet werden sollen."
            .Title = "Polygon-Shape-Datei Elemente auswählen"
        End With
        With Page_ShapeFields
            .Description = "Legen Sie fest, welche Attributfelder in die Auswertung einbezogen werden sollen."
            .Title = "Attributfelder auswählen"
        End With

        With cboArtenTyp
            .IsSorted = False
            .Clear()
            If _App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ARTEN_TYP, False, 0, BaseClasses.clsEnums.eAddInType.None, "", "") IsNot Nothing Then
                .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ARTEN_TYP, False, 0, BaseClasses.clsEnums.eAddInType.None, "", ""), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ARTEN_TYP), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ARTEN_TYP))
            End If
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End With

        With cboRasterIntersectsMode
            .IsSorted = False
            .Clear()
            .AddItem(CInt(BaseClasses.clsEnums.eRasterIntersectsMode.Intersects), "Geschnittene Raster", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterIntersectsMode.IntersectionIs25Percent), "Geschnittene Raster (mind. 25% enthalten)", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterIntersectsMode.IntersectionIs50Percent), "Geschnittene Raster (mind. 50% enthalten)", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterIntersectsMode.IntersectionIs75Percent), "Geschnittene Raster (mind. 75% enthalten)", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterIntersectsMode.CompletelyContains), "Komplett enthaltene Raster", "", Nothing)
        End With
        With cboRaster_Raster
            .IsSorted = False
            .Clear()
            .AddItem(CInt(BaseClasses.clsEnums.eRasterType.TK25), "TK 25", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterType.LAEA10), "LAEA 10", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterType.LAEA01), "LAEA 1", "", Nothing)
        End With
        With cboRasterGenauigkeit_Raster
            .IsSorted = False
            .Clear()
            .AddItem(CInt(BaseClasses.clsEnums.eRasterExactness.Raster_256), "Raster 256-tel Quadrant", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterExactness.Raster_64), "Raster 64-tel Quadrant", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterExactness.Raster_16), "Raster 16-tel Quadrant", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterExactness.Raster_4), "Raster 4-tel Quadrant", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterExactness.Raster_1), "Raster Quadrant", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eRasterExactness.RasterElementMTB), "Raster-Element (MTB)", "", Nothing)
        End With

        HeaderGroupShapeElements.ValuesSecondary.Heading = ""
        HeaderGroupShapeElements.ValuesSecondary.Description = ""
        HeaderGroupShapeFields.ValuesSecondary.Heading = ""
        HeaderGroupShapeFields.ValuesSecondary.Description = ""

        With txtShapeField
            .IsReadOnly = True
            .Type = Standard.Controls.Eingabe.eType.Textbox
            .Value = "- keine Auswahl -"
        End With

        With lstGebietsliste_ShapeFields
            .Sorted = True
        End With
        With lstGebietsliste_ShapeElements
            .Sorted = True
        End With

        lstGebietsliste_ShapeFields.CheckOnClick = True
        lstGebietsliste_ShapeElements.CheckOnClick = True

        '------------------------------
        ' Auswertungsparameter setzen
        '------------------------------
        txtStartZeitraum1.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum1", Now.Year - 100)
        txtStartZeitraum2.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum2", Now.Year - 25)
        txtStartZeitraum3.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum3", Now.Year - 10)
        txtStartZeitraum4.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum4", 0)

        cboBundesland.Bundesland = CType(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Bundesland", CInt(Standard.BaseClasses.Enums.eBundeslaender.Schleswig_Holstein)), Standard.BaseClasses.Enums.eBundeslaender)
        cboBundesland_Raster.Bundesland = CType(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Bundesland_Raster", CInt(Application.System.Bundesland)), Standard.BaseClasses.Enums.eBundeslaender)
        cboArtenTyp.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ArtenTyp", CInt(Standard.BaseClasses.Enums.eArtenTyp.Brutvogel)))


        chkJoinSynonymeRasterfrequenz.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeRasterfrequenz", 1)
        chkJoinSynonymeRasterliste.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeRasterliste", 1)
        chkJoinSynonymeGroupList.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeGroupList", 1)
        chkArtengruppe.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Artengruppe", 1)
        chkFamily.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Family", 1)
        chkSystemCode.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "SystemCode", 1)
        chkAutor.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Autor", 1)
        chkBeobachter.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Beobachter", 1)
        chkHerkunft.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Herkunft", 1)
        chkLetzterFund.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LetzterFund", 1)
        chkNachweisjahre.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Nachweisjahre", 1)
        chkNachweisdaten.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Nachweisdaten", 1)
        chkReproduktion.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Reproduktion", 1)
        chkQuartiertyp.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Quartiertyp", 1)
        chkSchutzstatus.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Schutzstatus", 1)
        chkSysCode.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "SysCode", 1)

        cboRaster_Raster.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Raster", CInt(BaseClasses.clsEnums.eRasterType.TK25)))
        cboRasterIntersectsMode.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "RasterIntersectsMode", CInt(BaseClasses.clsEnums.eRasterIntersectsMode.Intersects)))
        cboRasterGenauigkeit_Raster.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "RasterGenauigkeit", CInt(BaseClasses.clsEnums.eRasterExactness.RasterElementMTB)))

        chkPullus.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Pullus", 0)
        chkEuring.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Euring", 0)

        txtMaxHeight.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "MaxHeight", 1300)
        txtMinHeight.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "MinHeight", 100)
        txtStepHeight.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StepHeight", 100)
        chkHeightShowHeigher.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "HeightShowHeigher", "1")
        chkHeightShowLower.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "HeightShowLower", "1")
        chkHeightShowNoValue.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "HeightShowNoValue", "1")

        txtShapeFile.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", "")
        txtShapeField.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeField", "")

        cmdGebietsliste_ShapeElements_CheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.vcontent_List_Tick)
        cmdGebietsliste_ShapeElements_CheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.vcontent_List_W_NoTick)
        cmdGebietsliste_ShapeFields_CheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.vcontent_List_Tick)
        cmdGebietsliste_ShapeFields_CheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.vcontent_List_W_NoTick)

    End Sub
#End Region

#Region " Interna "

    Private Sub RefreshDesign()

        Select Case _AnalysisType
            Case BaseClasses.clsEnums.eAnalysisType.AnalyseShapeFilePolygon
                CType(Page_Datasource, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Page_ShapeFile
                CType(Page_ShapeFile, Syncfusion.Windows.Forms.Tools.WizardPage).PreviousPage = Page_Datasource
                CType(Page_ShapeFile, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Page_ShapeElements
                CType(Page_ShapeElements, Syncfusion.Windows.Forms.Tools.WizardPage).PreviousPage = Page_ShapeFile
                CType(Page_ShapeElements, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Page_ShapeFields
                CType(Page_ShapeFields, Syncfusion.Windows.Forms.Tools.WizardPage).PreviousPage = Page_ShapeElements
                Page_Datasource.NextEnabled = True
                Page_Datasource.FinishEnabled = False
                Page_Datasource.BackEnabled = False
                Page_ShapeFile.BackEnabled = True
                Page_ShapeFile.FinishEnabled = False
                Page_ShapeFile.NextEnabled = True
                Page_ShapeElements.BackEnabled = True
                Page_ShapeElements.FinishEnabled = False
                Page_ShapeElements.NextEnabled = True
                Page_ShapeFields.BackEnabled = True
                Page_ShapeFields.FinishEnabled = True
                Page_ShapeFields.NextEnabled = False
            Case BaseClasses.clsEnums.eAnalysisType.Rasterfrequenz
                CType(Page_Datasource, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Page_Rasterfrequenz
                CType(Page_Rasterfrequenz, Syncfusion.Windows.Forms.Tools.WizardPage).PreviousPage = Page_Datasource
                Page_Datasource.NextEnabled = True
                Page_Datasource.FinishEnabled = False
                Page_Datasource.BackEnabled = False
                Page_Rasterfrequenz.BackEnabled = True
                Page_Rasterfrequenz.FinishEnabled = True
                Page_Rasterfrequenz.NextEnabled = False
            Case BaseClasses.clsEnums.eAnalysisType.GruppenListe
                CType(Page_Datasource, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Page_GroupList
                CType(Page_GroupList, Syncfusion.Windows.Forms.Tools.WizardPage).PreviousPage = Page_Datasource
                CType(Page_GroupList, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Page_GroupListOptions
                CType(Page_GroupListOptions, Syncfusion.Windows.Forms.Tools.WizardPage).PreviousPage = Page_GroupList
                Page_Datasource.NextEnabled = True
                Page_Datasource.FinishEnabled = False
                Page_Datasource.BackEnabled = False
                Page_GroupList.BackEnabled = True
                Page_GroupList.FinishEnabled = False
                Page_GroupList.NextEnabled = True
                Page_GroupListOptions.BackEnabled = True
                Page_GroupListOptions.FinishEnabled = True
                Page_GroupListOptions.NextEnabled = False
            Case BaseClasses.clsEnums.eAnalysisType.Rasterflaeche
                CType(Page_Datasource, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Page_RasterAuswertung
                CType(Page_RasterAuswertung, Syncfusion.Windows.Forms.Tools.WizardPage).PreviousPage = Page_Datasource
                Page_Datasource.NextEnabled = True
                Page_Datasource.FinishEnabled = False
                Page_Datasource.BackEnabled = False
                Page_RasterAuswertung.BackEnabled = True
                Page_RasterAuswertung.FinishEnabled = True
                Page_RasterAuswertung.NextEnabled = False
            Case BaseClasses.clsEnums.eAnalysisType.OrogrammBerechnung
                CType(Page_Datasource, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Page_Orogramm
                CType(Page_Orogramm, Syncfusion.Windows.Forms.Tools.WizardPage).PreviousPage = Page_Datasource
                Page_Datasource.NextEnabled = True
                Page_Datasource.FinishEnabled = False
                Page_Datasource.BackEnabled = False
                Page_Orogramm.BackEnabled = True
                Page_Orogramm.FinishEnabled = True
                Page_Orogramm.NextEnabled = False
            Case Else
                CType(Page_Datasource, Syncfusion.Windows.Forms.Tools.WizardPage).NextPage = Nothing
                Page_Datasource.NextEnabled = False
                Page_Datasource.FinishEnabled = True
                Page_Datasource.BackEnabled = False
        End Select

    End Sub
    ''' <summary>
    ''' Cancel-Button - closes the wizard
    ''' </summary>
    Private Sub WizardControl_CancelClick(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

End Class
