' Collects every option of a shape-export assistant form and hands it to callers as typed
' properties, including data source, coordinate system, raster type and accuracy, target file,
' visible fields and the BatBase flight-route settings. The constructor fills each selection box
' with its fixed entries, then restores the last-used values from the registry, and finally runs
' two change handlers so the dependent controls match those values. Several getters pick their
' source control according to the current Type. Setting Type, ValidJahrStart or ValidJahrEnd calls
' RefreshDesign, and assigning ShapeFieldList rebuilds the field tree through FillList.
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsExtensions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsExtensions
Imports WinControls.ListView

Partial Public Class frmAssiShapeExport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


#Region " Eigenschaften"

    ''' <summary>
    ''' Maps the three radio buttons to a data-source mode, checked in order. Both optListe and
    ''' optDataBase yield DataBase, and DataBase is also returned when no button is checked, so
    ''' ActiveFilter is the only result that depends on a particular button.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            If Me.optListe.Checked Then
                Return clsEnums.eDataSourceMode.DataBase
            ElseIf Me.optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.DataBase
            ElseIf Me.optFilter.Checked Then
                Return clsEnums.eDataSourceMode.ActiveFilter
            Else
                Return clsEnums.eDataSourceMode.DataBase
            End If
        End Get
    End Property

    ''' <summary>
    ''' Start of the valid year range, 1990 unless changed. Each assignment calls RefreshDesign, so
    ''' the form updates as soon as the range changes.
    ''' </summary>
    Public Property ValidJahrStart As Integer
        Get
            Return _ValidJahrStart
        End Get
        Set(value As Integer)
            _ValidJahrStart = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' End of the valid year range. It defaults to the current year, taken when the form is
    ''' created, and each assignment calls RefreshDesign.
    ''' </summary>
    Public Property ValidJahrEnd As Integer
        Get
            Return _ValidJahrEnd
        End Get
        Set(value As Integer)
            _ValidJahrEnd = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Reads the coordinate system straight from the EPSG selector. The constructor restores that
    ''' selector from the registry and falls back to WGS 84.
    ''' </summary>
    Public ReadOnly Property EPSG As clsCoordinateSystem.eKnownEPSGSystems
        Get
            Return Me.cboEPSG.EPSG
        End Get
    End Property

    ''' <summary>
    ''' The raster type comes from whichever raster box belongs to the current export type. For any
    ''' other type it is fixed at TK25. The combo value is converted with CInt and returned through
    ''' an implicit enum conversion.
    ''' </summary>
    Public ReadOnly Property Raster As clsRaster.eRasterType
        Get
            Select Case Me.Type
                Case eExportAssiType.Shape_Raster : Return CInt(Me.cboRaster_Raster.Value)
                Case eExportAssiType.Shape_Beobachtungen : Return CInt(Me.cboRaster_Beobachtungen.Value)
                Case Else : Return clsRaster.eRasterType.TK25
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same choice pattern as Raster. The raster export uses the quadrant list, the observation
    ''' export uses the list that also offers exact coordinates, and any other type gets
    ''' RasterElement.
    ''' </summary>
    Public ReadOnly Property RasterGenauigkeit As clsEnums.eToleranz
        Get
            Select Case Me.Type
                Case eExportAssiType.Shape_Raster : Return CInt(Me.cboRasterGenauigkeit_Raster.Value)
                Case eExportAssiType.Shape_Beobachtungen : Return CInt(Me.cboRasterGenauigkeit_Beobachtungen.Value)
                Case Else : Return clsEnums.eToleranz.RasterElement
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read from the raster-export mode box only, whatever the current Type.
    ''' </summary>
    Public ReadOnly Property RasterModus As eRasterModus
        Get
            Return CInt(Me.cboRasterModus_Raster.Value)
        End Get
    End Property

    ''' <summary>
    ''' Checks the three radio buttons in order and returns the first one that is checked. If none
    ''' is checked, the getter ends without an explicit Return and yields the enum's default value.
    ''' </summary>
    Public ReadOnly Property RasterFehlendeGenauigkeit As eRasterFehlendeGenauigkeit
        Get
            If Me.opt_LowToleranz_NoExport.Checked Then Return eRasterFehlendeGenauigkeit.NoExport
            If Me.opt_LowToleranz_UseBeobachtung.Checked Then Return eRasterFehlendeGenauigkeit.UseToleranzFromBeobachtung
            If Me.opt_LowToleranz_UseRasterGenauigkeit.Checked Then Return eRasterFehlendeGenauigkeit.UseGenauigkeitFromExport
        End Get
    End Property

    ''' <summary>
    ''' Surrounding spaces are trimmed, so a path made only of blanks comes back as an empty string.
    ''' </summary>
    Public ReadOnly Property ShapeFile As String
        Get
            Return Me.txtShapeFile.Value.Trim
        End Get
    End Property

    ''' <summary>
    ''' The Boolean check state is returned through a String-typed property, so callers get the
    ''' converted text of True or False.
    ''' </summary>
    Public ReadOnly Property UseVerwendung As String
        Get
            Return Me.chkUseVerwendung.Checked
        End Get
    End Property

    Public ReadOnly Property UseHerausgabe As String
        Get
            Return Me.chkUseHerausgabe.Checked
        End Get
    End Property

    ''' <summary>
    ''' Syncs visibility into the field list before returning it, using only the top two levels of
    ''' the tree. Each child node's Tag is the key into _Fields. Standard fields are always made
    ''' visible whatever their check state, while other fields follow their checkbox. Fields with no
    ''' matching node keep their previous IsVisible. The same _Fields instance is changed and
    ''' returned.
    ''' </summary>
    Public Property ShapeFieldList As clsShapeFieldList
        Get
            Dim F As clsShapeField
            For Each E As TreeListNode In Me.TreeListView.Nodes
                For Each S As TreeListNode In E.Nodes
                    F = _Fields.Item(S.Tag)
                    If F IsNot Nothing Then
                        If F.IsStandardField Then
                            F.IsVisible = True
                        Else
                            If S.Checked Then
                                F.IsVisible = True
                            Else
                                F.IsVisible = False
                            End If
                        End If
                    End If
                Next
            Next
            Return _Fields
        End Get
        Set(value As clsShapeFieldList)
            _Fields = value
            FillList()
        End Set
    End Property

#End Region

#Region " Neu - BatBase"

    ''' <summary>
    ''' Selects which export variant the form serves. Raster, RasterGenauigkeit and other getters
    ''' branch on this value, and each assignment calls RefreshDesign.
    ''' </summary>
    Public Property Type As eExportAssiType
        Get
            Return _ExportAssi
        End Get
        Set(value As eExportAssiType)
            _ExportAssi = value
            RefreshDesign()
        End Set
    End Property

    Public ReadOnly Property BatBase_UseArtensteckbrief As Boolean
        Get
            ' True only when the period-mode box holds the value 2.
            If cboZeitraumModus.Value = 2 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property BatBase_WinterEnde As Date?
        Get
            ' Winter dates are only reported when the period-mode box holds the value 3, and are
            ' Nothing otherwise. A full date text is used as it is. Otherwise the year constant is
            ' appended and parsing is tried again, so a day-and-month entry can still become a
            ' date. Anything that fails both tries gives Nothing.
            If cboZeitraumModus.Value <> 3 Then Return Nothing
            If IsDate(Me.txtWinterEnde.Value) Then Return CDate(Me.txtWinterEnde.Value)
            If IsDate(Me.txtWinterEnde.Value & CStr(clsBeobachtungen.cWinterEndeJahr)) Then Return CDate(Me.txtWinterEnde.Value & CStr(clsBeobachtungen.cWinterEndeJahr))
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BatBase_WinterStart As Date?
        Get
            ' Same two-step parse as BatBase_WinterEnde, using the start-year constant. It also
            ' yields Nothing unless the period-mode value is 3.
            If cboZeitraumModus.Value <> 3 Then Return Nothing
            If IsDate(Me.txtWinterStart.Value) Then Return CDate(Me.txtWinterStart.Value)
            If IsDate(Me.txtWinterStart.Value & CStr(clsBeobachtungen.cWinterStartJahr)) Then Return CDate(Me.txtWinterStart.Value & CStr(clsBeobachtungen.cWinterStartJahr))
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BatBase_Zeitraum_Wiederfund As clsEnums.eBatBaseZeitraum
        Get
            Return CInt(Me.cboWiederfund.Value)
        End Get
    End Property

    Public ReadOnly Property BatBase_Zeitraum_Beringung As clsEnums.eBatBaseZeitraum
        Get
            Return CInt(Me.cboBeringung.Value)
        End Get
    End Property

    Public ReadOnly Property BatBase_UseAllDataFromRingnummer As Boolean
        Get
            Return Me.chkBatBase_UseAllDataFromRingnummer.Checked
        End Get
    End Property

    Public ReadOnly Property BatBase_ExportModus As eExportModus_Shape_BatBase
        Get
            ' The export-mode box is filled in the constructor with one entry per listed route
            ' mode, and its value is cast directly to the enum.
            Return CType(txtBatBase_Exportmodus.Value, eExportModus_Shape_BatBase)
        End Get
    End Property

    Public ReadOnly Property BatBase_Zentralpunkt_X As Double
        Get
            ' Gives 0 when the central point is switched off or the text is not numeric. Dots are
            ' turned into commas before IsNumeric and CDbl, which use the current culture. For
            ' example, "7.25" becomes "7,25", which parses as 7.25 under a comma-decimal culture.
            If Not Me.chkBatBase_Zentralpunkt.Checked Then Return 0
            If Not IsNumeric(Me.txtBatBase_ZentralX.Value.Replace(".", ",")) Then Return 0
            Return CDbl(Me.txtBatBase_ZentralX.Value.Replace(".", ","))
        End Get
    End Property

    Public ReadOnly Property BatBase_Zentralpunkt_Y As Double
        Get
            ' Same rule as the X coordinate: 0 when disabled or not numeric, with dots replaced by
            ' commas before parsing.
            If Not Me.chkBatBase_Zentralpunkt.Checked Then Return 0
            If Not IsNumeric(Me.txtBatBase_ZentralY.Value.Replace(".", ",")) Then Return 0
            Return CDbl(Me.txtBatBase_ZentralY.Value.Replace(".", ","))
        End Get
    End Property

    Public ReadOnly Property Transponiert_Jahr_Start As Integer
        Get
            ' Non-numeric text, including an empty box restored from the registry default, gives 0
            ' rather than an exception. For example, "abc" returns 0 and "2005" returns 2005.
            If IsNumeric(Me.txtJahrVon.Value) Then
                Return CInt(Me.txtJahrVon.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Transponiert_Jahr_Ende As Integer
        Get
            If IsNumeric(Me.txtJahrBis.Value) Then
                Return CInt(Me.txtJahrBis.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Puffer As Integer
        Get
            ' The buffer box offers 100, 250, 500, 1000 and 5000. Any value that is not numeric
            ' gives 0.
            If IsNumeric(Me.cboBuffer.Value) Then
                Return CInt(Me.cboBuffer.Value)
            Else
                Return 0
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The default matches the Type the constructor sets. The constructor assigns it explicitly
    ''' anyway so that RefreshDesign runs once.
    ''' </summary>
    Private _ExportAssi As eExportAssiType = eExportAssiType.Shape_Beobachtungen

    Private _ValidJahrStart As Integer = 1990
    ''' <summary>
    ''' Evaluated once when the form object is created, so a form kept open past New Year keeps the
    ''' old year.
    ''' </summary>
    Private _ValidJahrEnd As Integer = Now.Year

    ''' <summary>
    ''' All selection boxes are filled before any registry value is restored, so each restored value
    ''' has a matching entry to select.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.IsReadOnly = True

        Me.TreeListView.Nodes.Clear()

        ' The export-mode box is cleared and then filled in a fixed order with five route modes.
        ' Its restored value falls back to Beringungsfunde.
        Me.txtBatBase_Exportmodus.Clear()
        Me.txtBatBase_Exportmodus.AddItem(eExportModus_Shape_BatBase.FlugstreckenPolylinie, "Flugstrecke (Polylinie)")
        Me.txtBatBase_Exportmodus.AddItem(eExportModus_Shape_BatBase.FlugstreckenEinzellinien, "Flugstrecke (Einzellinien)")
        Me.txtBatBase_Exportmodus.AddItem(eExportModus_Shape_BatBase.FlugstreckenTransponiert, "Flugstrecken (Beringung - Wiederfund)")
        Me.txtBatBase_Exportmodus.AddItem(eExportModus_Shape_BatBase.Beringungsfunde, "Beringungen und Wiederfunde")
        Me.txtBatBase_Exportmodus.AddItem(eExportModus_Shape_BatBase.BeringungsorteTransponiert, "Beringungsorte (Transponiert)")

        With Me.cboBeringung
            ' IsSorted is turned off before filling, so entries keep the order they are added in
            ' rather than being sorted by text.
            .IsSorted = False
            .Clear()
            .AddItem(clsEnums.eBatBaseZeitraum.Beide, "Sommer und Winter")
            .AddItem(clsEnums.eBatBaseZeitraum.Sommer, "Sommer")
            .AddItem(clsEnums.eBatBaseZeitraum.Winter, "Winter")
        End With

        With Me.cboWiederfund
            .IsSorted = False
            .Clear()
            .AddItem(clsEnums.eBatBaseZeitraum.Beide, "Sommer und Winter")
            .AddItem(clsEnums.eBatBaseZeitraum.Sommer, "Sommer")
            .AddItem(clsEnums.eBatBaseZeitraum.Winter, "Winter")
        End With

        With Me.cboZeitraumModus
            .IsSorted = False
            .Clear()
            .AddItem(clsEnums.eBatBaseZeitraumModus.StarreDaten, "Starre Daten (Oktober - März)")
            .AddItem(clsEnums.eBatBaseZeitraumModus.ArtenSteckbrief, "Nach Artensteckbrief")
            .AddItem(clsEnums.eBatBaseZeitraumModus.Benutzerdefiniert, "Benutzerdefinierte Daten")
        End With

        With Me.cboRaster_Raster
            .IsSorted = False
            .Clear()
            .AddItem(clsRaster.eRasterType.TK25, "TK 25")
            .AddItem(clsRaster.eRasterType.LAEA10, "LAEA 10")
            .AddItem(clsRaster.eRasterType.LAEA100, "LAEA 100")
        End With

        With Me.cboRaster_Beobachtungen
            .IsSorted = False
            .Clear()
            .AddItem(clsRaster.eRasterType.TK25, "TK 25")
            .AddItem(clsRaster.eRasterType.LAEA10, "LAEA 10")
            .AddItem(clsRaster.eRasterType.LAEA100, "LAEA 100")
        End With

        With Me.cboRasterGenauigkeit_Raster
            .IsSorted = False
            .Clear()
            .AddItem(clsEnums.eToleranz.Quadrant256, "Raster 256-tel Quadrant")
            .AddItem(clsEnums.eToleranz.Quadrant64, "Raster 64-tel Quadrant")
            .AddItem(clsEnums.eToleranz.Quadrant16, "Raster 16-tel Quadrant")
            .AddItem(clsEnums.eToleranz.Quadrant4, "Raster 4-tel Quadrant")
            .AddItem(clsEnums.eToleranz.Quadrant, "Raster Quadrant")
            .AddItem(clsEnums.eToleranz.RasterElement, "Raster-Element (MTB)")
        End With

        ' Unlike the raster-export accuracy list, this list starts with exact coordinates, which
        ' is also its restored default.
        With Me.cboRasterGenauigkeit_Beobachtungen
            .IsSorted = False
            .Clear()
            .AddItem(clsEnums.eToleranz.Genau, "genaue Koordinaten")
            .AddItem(clsEnums.eToleranz.Quadrant256, "Raster 256-tel Quadrant")
            .AddItem(clsEnums.eToleranz.Quadrant64, "Raster 64-tel Quadrant")
            .AddItem(clsEnums.eToleranz.Quadrant16, "Raster 16-tel Quadrant")
            .AddItem(clsEnums.eToleranz.Quadrant4, "Raster 4-tel Quadrant")
            .AddItem(clsEnums.eToleranz.Quadrant, "Raster Quadrant")
            .AddItem(clsEnums.eToleranz.RasterElement, "Raster-Element (MTB)")
        End With

        With Me.cboRasterModus_Raster
            .IsSorted = False
            .Clear()
            .AddItem(eRasterModus.Polygon_with_empty, "Raster-Polygon, mit leeren Elementen")
            .AddItem(eRasterModus.Polygon_only_used, "Raster-Polygon, ohne leere Elemente")
            .AddItem(eRasterModus.Point_with_empty, "Raster-Zentralpunkt, mit leeren Elementen")
            .AddItem(eRasterModus.Point_only_used, "Raster-Zentralpunkt, ohne leere Elemente")
        End With

        'Pufferangebote bereitstellen
        With Me.cboBuffer
            .Clear()
            .AddItem(100, "100")
            .AddItem(250, "250")
            .AddItem(500, "500")
            .AddItem(1000, "1000")
            .AddItem(5000, "5000")
        End With

        'Starte mit deaktivierten Winter-Feldern
        Me.txtWinterEnde.Enabled = False
        ' Both winter date boxes start disabled, whatever text is restored into them afterwards.
        Me.txtWinterStart.Enabled = False

        ' Set before the registry restore, so RefreshDesign has already run for the observation
        ' export when the restored values arrive.
        Me.Type = eExportAssiType.Shape_Beobachtungen

        'Letzten Settings aus der Registry wiederherstellen
        With New Standard.BaseClasses.clsRegistry
            ' Each setting is read with a default that applies when nothing is stored yet. Year
            ' boxes default to empty text, which the year getters turn into 0.
            Me.txtJahrBis.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "JahrBis", "")
            Me.txtJahrVon.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "JahrVon", "")

            ' Numeric and Boolean settings are converted back with CInt or CBool. A stored value
            ' that cannot be converted raises an exception here.
            Me.txtBatBase_Exportmodus.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "BatBase_Exportmodus", eExportModus_Shape_BatBase.Beringungsfunde))
            Me.txtBatBase_ZentralX.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "BatBase_ZentralX", "")
            Me.txtBatBase_ZentralY.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "BatBase_ZentralY", "")

            Me.cboEPSG.EPSG = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG", CInt(clsCoordinateSystem.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84)))
            Me.chkBatBase_UseAllDataFromRingnummer.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "BatBase_UseAllDataFromRingnummer", True))
            Me.chkBatBase_Zentralpunkt.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "BatBase_Zentralpunkt", False))
            Me.cboBeringung.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Beringung", CInt(clsEnums.eBatBaseZeitraum.Beide)))
            Me.cboWiederfund.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CInt(clsEnums.eBatBaseZeitraum.Beide)))
            Me.cboZeitraumModus.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", CInt(clsEnums.eBatBaseZeitraumModus.StarreDaten)))
            Me.txtWinterEnde.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", "")
            Me.txtWinterStart.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterStart", "")

            Me.chkUseVerwendung.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseVerwendung", True))
            Me.chkUseHerausgabe.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseHerausgabe", True))

            'Raster
            Me.cboRaster_Raster.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Raster", CInt(clsRaster.eRasterType.TK25)))
            Me.cboRasterGenauigkeit_Raster.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "RasterGenauigkeit", CInt(clsEnums.eToleranz.RasterElement)))
            Me.cboRasterModus_Raster.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "RasterModus", CInt(eRasterModus.Point_with_empty)))
            ' The stored fallback mode is mapped back to its radio button. A value outside the
            ' three known cases checks no button.
            Select Case CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "RasterFehlendeGenauigkeit", CInt(eRasterFehlendeGenauigkeit.NoExport)))
                Case eRasterFehlendeGenauigkeit.NoExport : Me.opt_LowToleranz_NoExport.Checked = True
                Case eRasterFehlendeGenauigkeit.UseToleranzFromBeobachtung : Me.opt_LowToleranz_UseBeobachtung.Checked = True
                Case eRasterFehlendeGenauigkeit.UseGenauigkeitFromExport : Me.opt_LowToleranz_UseRasterGenauigkeit.Checked = True
            End Select
            ' Defaults to 100, the first buffer entry offered.
            Me.cboBuffer.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Puffer", 100))

            'Beobachtungen
            Me.cboRaster_Beobachtungen.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "RasterBeobachtungen", CInt(clsRaster.eRasterType.TK25)))
            Me.cboRasterGenauigkeit_Beobachtungen.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "RasterGenauigkeitBeobachtungen", CInt(clsEnums.eToleranz.Genau)))


        End With
        Me.ToolTip.SetToolTip(Me.cmdOpenFields, "Feldkonfiguration laden")
        Me.ToolTip.SetToolTip(Me.cmdSaveFields, "Feldkonfiguration speichern")

        ' The icons for loading and saving the field configuration come from the shared 16-pixel
        ' resource set.
        With New Standard.Ressourcen16.clsRessources
            Me.cmdOpenFields.Values.Image = .GetImage(Standard.Ressourcen16.eIcons.Öffnen)
            Me.cmdSaveFields.Values.Image = .GetImage(Standard.Ressourcen16.eIcons.Speichern)
        End With

        ' These two handlers are called directly after every value has been restored, so their
        ' logic works on the final restored state.
        txtExportmodus_ValueChanged()
        cboRasterGenauigkeit_Beobachtungen_ValueChanged()
    End Sub

#Region " Daten for validation"

    Private _IsLoading As Boolean = False

#End Region

End Class
