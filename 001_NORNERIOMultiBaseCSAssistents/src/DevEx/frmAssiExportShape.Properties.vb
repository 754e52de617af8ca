' Holds the export wizard form's public read-only settings and its constructor; each property
' reads the current state of a wizard control, so the caller gets the user's choices after the
' wizard closes. The constructor fills the fixed choice lists, restores each control from per-user
' registry settings under cRegistryName, and then applies the user's release permissions. Setting
' Type, ValidJahrStart or ValidJahrEnd calls RefreshDesign, and setting ShapeFieldList calls
' FillList. ShapeFieldList's getter also writes the tree's check state back into the shared
' _Fields list, so a read reflects the Elementauswahl page as it stands at that moment.
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.clsFunctions
Imports NORNERIO.MultiBaseCS.DevEx
Imports NORNERIO.MultiBaseCS.Reports.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraWizard
Imports DevExpress.XtraTreeList.Views.Tree
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Reports
Imports Microsoft.VisualBasic.Logging
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib
Imports NORNERIO.Standard.RessourcenFiles.SharpSevenZip
Imports System.Threading

Namespace DevEx
Partial Public Class frmAssiExportShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Returns _AppendDatabase, which starts False; no code here changes it.
    ''' </summary>
    Public ReadOnly Property IsAppendDatabase As Boolean
        Get
            Return _AppendDatabase
        End Get
    End Property
    Public ReadOnly Property AddWorkerItems As Boolean
        Get
            Return chkAddWorkerItems.Checked
        End Get
    End Property
    ''' <summary>
    ''' A choice other than optDataBase counts as the active filter, so DataBase is returned only
    ''' when that option is checked.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            If optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.DataBase
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lower bound of the valid year range, 1990 unless a caller sets it; the setter redraws the
    ''' wizard through RefreshDesign.
    ''' </summary>
    Private _ValidJahrStart As Integer = 1990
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
    ''' Now.Year is read once, when the form instance is created, so the upper bound defaults to the
    ''' year the form was constructed.
    ''' </summary>
    Private _ValidJahrEnd As Integer = Now.Year
    Public Property ValidJahrEnd As Integer
        Get
            Return _ValidJahrEnd
        End Get
        Set(value As Integer)
            _ValidJahrEnd = value
            RefreshDesign()
        End Set
    End Property
    Public Readonly Property EPSG As clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return CType(cboEPSG.EPSG, clsCoordinateSystems.eKnownEPSGSystems)
        End Get
    End Property
    ''' <summary>
    ''' Only the Shape_Raster export reads the raster combo; every other export type gets
    ''' Germany_TK_25, whatever the combo shows.
    ''' </summary>
    Public Readonly Property Raster As eRasterType
        Get
            Select Case Type
                Case eExportAssiType.Shape_Raster
                    Return CType(CInt(cboRaster_Raster.Value), eRasterType)
            End Select
            Return eRasterType.Germany_TK_25

        End Get
    End Property
    ''' <summary>
    ''' Shape_Beobachtungen and GeoPackage_Beobachtungen share the Beobachtungen combo, whose list
    ''' also offers Genau; Shape_Raster uses its own combo, and any other type falls back to
    ''' Raster_MTB.
    ''' </summary>
    Public Readonly Property RasterGenauigkeit As clsEnums.eToleranz
        Get
            Select Case Me.Type
                Case eExportAssiType.Shape_Raster
                    Return CType(CInt(cboRasterGenauigkeit_Raster.Value), clsEnums.eToleranz)
                Case eExportAssiType.Shape_Beobachtungen
                    Return CType(CInt(cboRasterGenauigkeit_Beobachtungen.Value), clsEnums.eToleranz)
                Case eExportAssiType.GeoPackage_Beobachtungen
                    Return CType(CInt(cboRasterGenauigkeit_Beobachtungen.Value), clsEnums.eToleranz)
                Case Else
                    Return eToleranz.Raster_MTB
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Value is cast straight to eRasterModus; the constructor lists two named members plus the
    ''' raw values 3 and 4, and the registry default is 3.
    ''' </summary>
    Public Readonly Property RasterModus As eRasterModus
        Get
            Return CType(cboRasterModus_Raster.Value, eRasterModus)
        End Get
    End Property
    ''' <summary>
    ''' The three option buttons are tested in a fixed order and the first checked one wins.
    ''' </summary>
    Public Readonly Property RasterFehlendeGenauigkeit As eRasterFehlendeGenauigkeit
        Get
            If opt_LowToleranz_NoExport.Checked Then Return eRasterFehlendeGenauigkeit.NoExport
            If opt_LowToleranz_UseBeobachtung.Checked Then Return eRasterFehlendeGenauigkeit.UseToleranzFromBeobachtung
            If opt_LowToleranz_UseRasterGenauigkeit.Checked Then Return eRasterFehlendeGenauigkeit.UseGenauigkeitFromExport
            ' With no option checked, 0 is converted to the enum, which also happens when the
            ' stored registry value matched none of the three cases at load.
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Trimmed, so surrounding spaces typed by the user never reach the returned path.
    ''' </summary>
    Public ReadOnly Property ShapeFile As String
        Get
            Return txtShapeFile.Value.Trim
        End Get
    End Property
    Public ReadOnly Property Layername As String
        Get
            Return txtLayerName.Value.Trim
        End Get
    End Property
    Public ReadOnly Property IsUseVerwendung As Boolean
        Get
            Return chkUseVerwendung.Checked
        End Get
    End Property


    Public ReadOnly Property IsUseHerausgabe As Boolean
        Get
            Return chkUseHerausgabe.Checked
        End Get
    End Property

    Public ReadOnly Property IsExportBehoerdenintern As Boolean
        Get
            Return chkExportBehoerdenintern.Checked
        End Get
    End Property

    Public ReadOnly Property IsSamsonUseBeobachtungen As Boolean
        Get
            Return chkSamsonUseBeobachtungen.Checked
        End Get
    End Property
    Public ReadOnly Property IsSamsonUseBewertungen As Boolean
        Get
            Return chkSamsonUseBewertungen.Checked
        End Get
    End Property

    ''' <summary>
    ''' The getter walks exactly two tree levels, top nodes and their children, and uses each
    ''' child's Tag as the key into _Fields; top-level nodes themselves are never looked up.
    ''' </summary>
    Public Property ShapeFieldList As clsShapeFieldList
        Get
            Dim Item As clsShapeField

            For Each Node As TreeListNode In TreeListView.Nodes
                For Each Nodechild As TreeListNode In Node.Nodes
                    ' A Tag with no matching field leaves Item as Nothing, and that node is
                    ' skipped.
                    Item = _Fields.Item(CStr(Nodechild.Tag))
                    If Item IsNot Nothing Then
                        ' Standard fields are always exported, so their visibility is forced True
                        ' whatever the node's check box shows.
                        If Item.IsStandardField Then
                            Item.IsVisible = True
                        Else
                            If Nodechild.Checked Then
                                Item.IsVisible = True
                            Else
                                Item.IsVisible = False
                            End If
                        End If
                    End If

                Next
            Next
            ' The same _Fields instance the tree was built from is returned, with IsVisible
            ' updated in place.
            Return _Fields
        End Get
        Set(value As clsShapeFieldList)
            ' Replacing the list rebuilds the tree through FillList, so the node Tags and the list
            ' keys come from the same source.
            _Fields = value
            FillList()
        End Set
    End Property

    Private _ExportAssi As eExportAssiType = eExportAssiType.Shape_Beobachtungen
    ''' <summary>
    ''' Setting the export type immediately redraws the wizard through RefreshDesign; the
    ''' constructor sets it before restoring any values from the registry.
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
            ' Value 2 is the "Nach Artensteckbrief" entry added to cboZeitraumModus in the
            ' constructor.
            If CDbl(cboZeitraumModus.Value) = 2 Then
                Return True

            End If
            Return False
        End Get

    End Property
    ''' <summary>
    ''' Only the user-defined mode (value 3) yields a date; in modes 1 and 2 the result is Nothing.
    ''' </summary>
    Public ReadOnly Property BatBase_WinterEnde As Date?
        Get
            If CDbl(cboZeitraumModus.Value) = 3 Then
                ' The text is first tried as a full date; if that fails, "2000" is appended, so
                ' day-and-month input such as "31.03." becomes "31.03.2000" and, if that parses,
                ' gives a date in the year 2000.
                If IsDate(txtWinterEnde.Value) Then
                    Return CDate(txtWinterEnde.Value)

                ElseIf IsDate(txtWinterEnde.Value & "2000") Then
                    Return CDate(txtWinterEnde.Value & "2000")
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get

    End Property
    ''' <summary>
    ''' Parsed the same way as BatBase_WinterEnde: full date first, then with "2000" appended,
    ''' otherwise Nothing.
    ''' </summary>
    Public ReadOnly Property BatBase_WinterStart As Date?
        Get
            If CDbl(cboZeitraumModus.Value) = 3 Then
                If IsDate(txtWinterStart.Value) Then
                    Return CDate(txtWinterStart.Value)
                ElseIf IsDate(txtWinterStart.Value & "2000") Then
                    Return CDate(txtWinterStart.Value & "2000")
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public Readonly Property BatBase_Zeitraum_Wiederfund As clsEnums.eBatBaseZeitraum
        Get
            Return CType(cboWiederfund.Value, clsEnums.eBatBaseZeitraum)
        End Get
    End Property
    Public Readonly Property BatBase_Zeitraum_Beringung As clsEnums.eBatBaseZeitraum
        Get
            Return CType(cboBeringung.Value, clsEnums.eBatBaseZeitraum)
        End Get
    End Property
    Public ReadOnly Property BatBase_UseAllDataFromRingnummer As Boolean
        Get
            Return chkBatBase_UseAllDataFromRingnummer.Checked
        End Get
    End Property
    Public ReadOnly Property BatBase_ExportModus As eExportModus_Shape_BatBase
        Get
            Return CType(txtBatBase_Exportmodus.Value, eExportModus_Shape_BatBase)
        End Get
    End Property
    Public ReadOnly Property BatBase_ID_OrtstypAggregieren As Integer
        Get
            Return txtBatBase_OrtstypAggregieren.Value
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when the central point is switched off or the text isn't numeric, so 0 also stands
    ''' for "no central point".
    ''' </summary>
    Public ReadOnly Property BatBase_Zentralpunkt_X As Double
        Get
            If chkBatBase_Zentralpunkt.Checked = False Then Return 0
            ' Points are turned into commas before the check, so "12.5" and "12,5" both reach
            ' CDbl_DE as "12,5".
            If IsNumber(txtBatBase_ZentralX.Value.Replace(".", ",")) = False Then Return 0
            Return CDbl_DE(txtBatBase_ZentralX.Value.Replace(".", ","))

        End Get
    End Property
    Public ReadOnly Property BatBase_Zentralpunkt_Y As Double
        Get
            ' Same rules as the X coordinate: 0 when the option is off or the text isn't numeric.
            If chkBatBase_Zentralpunkt.Checked = False Then Return 0
            If IsNumber(txtBatBase_ZentralY.Value.Replace(".", ",")) = False Then Return 0
            Return CDbl_DE(txtBatBase_ZentralY.Value.Replace(".", ","))
        End Get
    End Property
    ''' <summary>
    ''' Return Nothing in an Integer property yields 0, so an empty or non-numeric year field reads
    ''' as year 0.
    ''' </summary>
    Public ReadOnly Property Transponiert_Jahr_Start As Integer
        Get
            If IsNumber(txtJahrVon.Value) Then Return CInt(txtJahrVon.Value)
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Transponiert_Jahr_Ende As Integer
        Get
            If IsNumber(txtJahrBis.Value) Then Return CInt(txtJahrBis.Value)
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' A non-numeric buffer value reads as 0, since Nothing converts to 0 for Integer.
    ''' </summary>
    Public ReadOnly Property Puffer As Integer
        Get
            If IsNumber(cboBuffer.Value) Then Return CInt(cboBuffer.Value)
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' As with the other year fields, a non-numeric entry gives 0.
    ''' </summary>
    Public ReadOnly Property SamsonJahr As Integer
        Get
            If IsNumber(txtJahrSamson.Value) Then Return CInt(txtJahrSamson.Value)
            Return Nothing
        End Get

    End Property

    Private _IsLoading As Boolean = False
    Private _AppendDatabase As Boolean = False
    Private _FileName_ReplaceConfirmed As String = ""

    ''' <summary>
    ''' Declared WithEvents, so its Tick can be handled with a Handles clause on this form.
    ''' </summary>
    Private WithEvents _TimerCheckChanged As New System.Windows.Forms.Timer

#Region "  Laden / Initialisieren"


    Public Sub New(Application As clsApplication)




        ' Holds the display-member column passed to AddDataTable for the Ortstyp filter box.
        Dim TableList As New List(Of String)
        InitializeComponent()

        ' _App must be set before the rest of the constructor runs, since the combo datasets, the
        ' registry and the user permissions are all read through it.
        _App = Application
        Page_Datasource.DescriptionText = "Legen Sie die Datenquelle für den Export fest."
        Page_DataFilter.DescriptionText = "Legen Sie einen Filter für die Eingangsdaten fest."
        Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Page_Referenzsystem.DescriptionText = "Wählen Sie das Referenzsystem für die Ausgabe aus."
        Page_Properties_Transponierte_Orte.DescriptionText = "Legen Sie den Zeitraum für die transponierte Ausgabe fest."
        Page_Elementauswahl.DescriptionText = "Legen Sie fest, welche Attributfelder exportiert werden sollen." & vbNewLine & "Einige Standardfelder werden immer exportiert."
        Page_Properties_BatBase.DescriptionText = "Legen Sie die Optionen für den BatBase-Export fest."
        Page_Properties_Herausgabe.DescriptionText = "Legen Sie fest, wie Verwendung und Herausgabe beachtet werden."
        Page_Properties_Verbreitungsgebiet.DescriptionText = "Legen Sie die Pufferweite für das Verbreitungsgebiet fest."
        Page_Raster.DescriptionText = "Legen Sie die Optionen für die Raster-Ausgabe fest." & vbNewLine & "Es werden nur Raster für das eingestellte Bundesland verarbeitet."
        Page_Raster_Beobachtungen.DescriptionText = "Legen Sie die Optionen für die Rasterung der Daten fest." & vbNewLine & "Legen Sie zudem fest, wie Daten mit nicht ausreichender Genauigkeit exportiert werden sollen."

        txtShapeFile.Value = ""
        txtShapeFile.IsReadOnly = False
        txtLayerName.Value = ""
        ' The layer name row is hidden from the start, though its value is still restored from the
        ' registry further down.
        itemLayerName.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

        TreeListView.Nodes.Clear()

        With txtBatBase_Exportmodus
            .Clear()

            .AddItem(eExportModus_Shape_BatBase.Flugstrecke_Polyline, "Flugstrecke (Polylinie)", , Nothing)
            .AddItem(eExportModus_Shape_BatBase.Flugstrecke_Single_Lines, "Flugstrecke (Einzellinien)", , Nothing)
            .AddItem(eExportModus_Shape_BatBase.Flugstrecken_Beringung_Wiederfund, "Flugstrecken (Beringung - Wiederfund)", , Nothing)
            .AddItem(eExportModus_Shape_BatBase.Beringung_Totfunde, "Beringungen und Wiederfunde", , Nothing)
            .AddItem(eExportModus_Shape_BatBase.Orte_Transponiert, "Beringungsorte (Transponiert)", , Nothing)
        End With

        ' On first construction the Ortstyp list is bound to the Ortstypen dataset; if the box
        ' already holds a table, only its values are cleared.
        If txtBatBase_OrtstypAggregieren.DataTable Is Nothing Then
            TableList.Clear()
            TableList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))

            With txtBatBase_OrtstypAggregieren
                .Type = FilterTextBox.eType.DropDownList
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen), TableList)

            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtBatBase_OrtstypAggregieren.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ortstypen)

        End If
        ' The stored value goes through CInt and back to a string, so "007" becomes "7"; a
        ' non-numeric stored value makes CInt throw InvalidCastException.
        txtBatBase_OrtstypAggregieren.Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_OrtstypAggregieren", "0")))
        If txtBatBase_OrtstypAggregieren.MustRefresh Then txtBatBase_OrtstypAggregieren.Refresh()

        With cboBeringung
            .IsSorted = False
            .Clear()
            .AddItem(clsEnums.eBatBaseZeitraum.Sommer_und_Winter, "Sommer und Winter", , Nothing)
            .AddItem(clsEnums.eBatBaseZeitraum.Sommer, "Sommer", , Nothing)
            .AddItem(clsEnums.eBatBaseZeitraum.Winter, "Winter", , Nothing)
        End With
        With cboWiederfund
            .IsSorted = False
            .Clear()
            .AddItem(clsEnums.eBatBaseZeitraum.Sommer_und_Winter, "Sommer und Winter", , Nothing)
            .AddItem(clsEnums.eBatBaseZeitraum.Sommer, "Sommer", , Nothing)
            .AddItem(clsEnums.eBatBaseZeitraum.Winter, "Winter", , Nothing)
        End With
        ' The item values 1, 2 and 3 are the numbers that BatBase_UseArtensteckbrief and the
        ' winter date properties compare against.
        With cboZeitraumModus
            .IsSorted = False
            .Clear()
            .AddItem(1, "Starre Daten (Oktober - März)", , Nothing)
            .AddItem(2, "Nach Artensteckbrief", , Nothing)
            .AddItem(3, "Benutzerdefinierte Daten", , Nothing)
        End With
        With cboRaster_Raster
            .IsSorted = False
            .Clear()
            .AddItem(eRasterType.Germany_TK_25, "TK 25", , Nothing)
            .AddItem(eRasterType.Germany_ETRS_LAEA_10, "LAEA 10", , Nothing)
            .AddItem(eRasterType.Germany_ETRS_LAEA_1, "LAEA 1", , Nothing)

        End With
        With cboRasterGenauigkeit_Raster
            .IsSorted = False
            .Clear()
            .AddItem(eToleranz.genau_100_bis_500_m, "Raster 256-tel Quadrant", , Nothing)
            .AddItem(eToleranz.genau_500_bis_1000_m, "Raster 64-tel Quadrant", , Nothing)
            .AddItem(eToleranz.Raster_16tel_Quadrant, "Raster 16-tel Quadrant", , Nothing)
            .AddItem(eToleranz.Raster_4tel_Quadrant, "Raster 4-tel Quadrant", , Nothing)
            .AddItem(eToleranz.Raster_Quadrant, "Raster Quadrant", , Nothing)
            .AddItem(eToleranz.Raster_MTB, "Raster-Element (MTB)", , Nothing)
        End With
        ' Unlike the raster-export list, this list starts with Genau, which the Beobachtungen
        ' exports use to mean unrastered coordinates.
        With cboRasterGenauigkeit_Beobachtungen
            .IsSorted = False
            .Clear()
            .AddItem(eToleranz.Genau, "genaue Koordinaten (keine Rasterausgabe)", , Nothing)
            .AddItem(eToleranz.genau_100_bis_500_m, "Raster 256-tel Quadrant", , Nothing)
            .AddItem(eToleranz.genau_500_bis_1000_m, "Raster 64-tel Quadrant", , Nothing)
            .AddItem(eToleranz.Raster_16tel_Quadrant, "Raster 16-tel Quadrant", , Nothing)
            .AddItem(eToleranz.Raster_4tel_Quadrant, "Raster 4-tel Quadrant", , Nothing)
            .AddItem(eToleranz.Raster_Quadrant, "Raster Quadrant", , Nothing)
            .AddItem(eToleranz.Raster_MTB, "Raster-Element (MTB)", , Nothing)

        End With
        With cboRasterModus_Raster
            .IsSorted = False
            .Clear()
            .AddItem(eRasterModus.PolygonWithEmptyItems, "Raster-Polygon, mit leeren Elementen", , Nothing)
            .AddItem(eRasterModus.PolygonWithoutEmptyItems, "Raster-Polygon, ohne leere Elemente", , Nothing)
            ' Values 3 and 4 are added as plain integers beside the two named eRasterModus
            ' members, and RasterModus casts them back the same way.
            .AddItem(3, "Raster-Zentralpunkt, mit leeren Elementen", , Nothing)
            .AddItem(4, "Raster-Zentralpunkt, ohne leere Elemente", , Nothing)
        End With

        ' The buffer choices are whole numbers; the registry default of 100 matches the first
        ' entry.
        cboBuffer.Clear()
        cboBuffer.AddItem(100, "100")
        cboBuffer.AddItem(250, "250")
        cboBuffer.AddItem(500, "500")
        cboBuffer.AddItem(1000, "1000")
        cboBuffer.AddItem(5000, "5000")

        ' Both winter date boxes start disabled, whatever ZeitraumModus is restored below.
        txtWinterEnde.Enabled = False
        txtWinterStart.Enabled = False


        ' Setting Type triggers RefreshDesign before any saved values are loaded, so the wizard
        ' starts in the Beobachtungen layout.
        Type = eExportAssiType.Shape_Beobachtungen
        With _App.NetObjects.Registry
            'Bitte auch beim Import aktualisieren!
            txtLayerName.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LayerName", "")

            txtJahrBis.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrBis", "")
            txtJahrVon.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrVon", "")

            txtJahrSamson.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrSamson", "")

            ' If nothing is stored, the BatBase export mode defaults to Beringung_Totfunde.
            txtBatBase_Exportmodus.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_Exportmodus", eExportModus_Shape_BatBase.Beringung_Totfunde)
            txtBatBase_ZentralX.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_ZentralX", "")
            txtBatBase_ZentralY.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_ZentralY", "")

            ' The stored EPSG code is read as an integer and defaults to WGS 84 geographic
            ' coordinates.
            cboEPSG.EPSG = CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "EPSG", clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84))

            chkBatBase_UseAllDataFromRingnummer.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_UseAllDataFromRingnummer", True))
            chkBatBase_Zentralpunkt.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_Zentralpunkt", False))

            chkSamsonUseBeobachtungen.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SamsonUseBeobachtungen", True))
            chkSamsonUseBewertungen.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SamsonUseBewertungen", True))
            cboBeringung.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Beringung", 0)
            cboWiederfund.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wiederfund", 0)
            cboZeitraumModus.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ZeitraumModus", 1)

            txtWinterEnde.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "WinterEnde", "")
            txtWinterStart.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "WinterStart", "")
            chkUseVerwendung.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseVerwendung", True))
            chkExportBehoerdenintern.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportBehoerdenintern", False))
            chkUseHerausgabe.Checked = CBool(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseHerausgabe", True))

            cboRaster_Raster.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Raster", eRasterType.Germany_TK_25)
            cboRasterGenauigkeit_Raster.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterGenauigkeit", eToleranz.Raster_MTB)
            ' The default 3 is the "Raster-Zentralpunkt, mit leeren Elementen" entry.
            cboRasterModus_Raster.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterModus", 3)
            ' A stored value matching none of the three cases leaves every option button as the
            ' designer set it.
            Select Case CInt(.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterFehlendeGenauigkeit", eRasterFehlendeGenauigkeit.NoExport))
                Case eRasterFehlendeGenauigkeit.NoExport : opt_LowToleranz_NoExport.Checked = True
                Case eRasterFehlendeGenauigkeit.UseToleranzFromBeobachtung : opt_LowToleranz_UseBeobachtung.Checked = True
                Case eRasterFehlendeGenauigkeit.UseGenauigkeitFromExport : opt_LowToleranz_UseRasterGenauigkeit.Checked = True
            End Select

            cboBuffer.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", 100)
            cboRasterGenauigkeit_Beobachtungen.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterGenauigkeitBeobachtungen", eToleranz.Genau)

        End With

        ' This runs after the registry load on purpose: users without the right to disable release
        ' rules get Herausgabe and Verwendung forced on and internal export forced off, overriding
        ' any stored values, and the boxes are locked.
        If _App.User.CanDisableHerausgabe = False Then
            chkUseHerausgabe.Checked = True
            chkUseVerwendung.Checked = True
            chkExportBehoerdenintern.Checked = False

            chkUseHerausgabe.Enabled = False
            chkUseVerwendung.Enabled = False
            chkExportBehoerdenintern.Enabled = False
        Else
            chkUseHerausgabe.Enabled = True
            chkUseVerwendung.Enabled = True
            chkExportBehoerdenintern.Enabled = True

        End If

        ' Called after all values are restored, so it sees the final state of the controls.
        KopfknoepfeSetzen()

        ' Layer names may only contain ASCII letters, digits and underscores; spaces, umlauts and
        ' other characters can't be typed.
        txtLayerName.AllowedChars = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
        ' Called directly once, after the export mode has been restored from the registry, rather
        ' than waiting for a user change.
        txtExportmodus_ValueChanged()
    End Sub


#End Region


End Class
End Namespace
