' Exposes the analysis dialog's control states as typed read-only properties, so calling code
' reads the user's choices without touching the controls themselves. The constructor prepares the
' controls in a fixed order: it fills the combo boxes, restores each control from a stored
' setting, adds header buttons and footers to the two shape groups, and finally refreshes their
' selection texts. Only the Type property writes state: it stores the analysis type in
' _AnalysisType and redraws the layout through RefreshDesign. The combo getters depend on the
' constructor keying every item with the integer value of its enum member.
Imports NORNERIO.Standard.Controls.DevEx
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Namespace DevEx

Partial Public Class frmAssiAnalysis
    Inherits Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Starts as Nicht_Festgelegt until a caller assigns Type; in this code only the Type setter
    ''' changes it, and each change is followed by RefreshDesign.
    ''' </summary>
    Private _AnalysisType As BaseClasses.clsEnums.eAnalysisType = BaseClasses.clsEnums.eAnalysisType.Nicht_Festgelegt

    ' Registry

    ' Konstante

    ' Shape Datei
    Private _ShapeFilePath As String = ""

    ' RasterTyp
    Public ReadOnly Property RasterTyp_Raster() As Standard.GIS.clsFunctions.eRasterType
        Get
            ' The constructor adds each item with CInt of an eRasterType member as its key, so the
            ' selected value converts back to that same member.
            Return cboRaster_Raster.Value
        End Get
    End Property

    ' IntersectsMode
    Public ReadOnly Property RasterfrequenzIntersectsMode() As BaseClasses.clsEnums.eRasterfrequenzIntersectsMode
        Get
            ' Uses the same keying as the raster combo: the items added in the constructor carry
            ' the integer values of eRasterfrequenzIntersectsMode, which lets the selection
            ' convert straight back to the enum.
            Return cboRasterIntersectsMode.Value
        End Get
    End Property

    ' RasterGenauigkeit
    Public ReadOnly Property RasterGenauigkeit_Raster() As BaseClasses.clsEnums.eToleranz
        Get
            ' The six items added in the constructor hold eToleranz integer keys; the caption of
            ' each item is independent of its key.
            Return cboRasterGenauigkeit_Raster.Value
        End Get
    End Property

    ' Analysis Typ
    Public Property Type() As BaseClasses.clsEnums.eAnalysisType
        Get
            Return _AnalysisType
        End Get
        Set(ByVal value As BaseClasses.clsEnums.eAnalysisType)
            _AnalysisType = value
            ' RefreshDesign runs on every assignment, including one that repeats the current
            ' value, so setting Type is also a way to force a redraw.
            RefreshDesign()
        End Set
    End Property

    'Anzeigemodus für Diagramm
    Public Property IsVisibleChartDrawMode() As Boolean
        Get
            ' Only itemNeuesDiagramm is read, because the setter always gives itemNeuesDiagramm
            ' and itemAddSerieToChart the same visibility.
            Return itemNeuesDiagramm.Visibility = LayoutVisibility.Always
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                itemNeuesDiagramm.Visibility = LayoutVisibility.Always
                itemAddSerieToChart.Visibility = LayoutVisibility.Always
            Else
                itemNeuesDiagramm.Visibility = LayoutVisibility.Never
                itemAddSerieToChart.Visibility = LayoutVisibility.Never
                ' Hiding the chart options also resets the choice to a new chart. Showing them
                ' again leaves whatever option is checked at that moment.
                optNeuesDiagramm.Checked = True
            End If
        End Set
    End Property

    'Diagrammmodus: in neues Diagramm zeichnen oder zur bestehenden Serie hinzufügen
    Public ReadOnly Property IsAddSerieToChart() As Boolean
        Get
            ' Returns True only when optAddSerieToChart is checked; any other state, including the
            ' forced reset in IsVisibleChartDrawMode, yields False.
            If optAddSerieToChart.Checked = True Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    'Datenbank oder Archiv
    Public ReadOnly Property DataSourceModus() As BaseClasses.clsEnums.eDataSourceMode
        Get
            ' Every state other than a checked database option counts as the current filter.
            If optDataBase.Checked = True Then
                Return BaseClasses.clsEnums.eDataSourceMode.DataBase
            Else
                Return BaseClasses.clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    'Kartenausschnitt: Bundesland
    Public ReadOnly Property Bundesland() As Standard.BaseClasses.Enums.eBundeslaender
        Get
            ' The map section and the raster section each have their own Bundesland combo,
            ' restored from the separate keys "Bundesland" and "Bundesland_Raster".
            Return cboBundesland.Bundesland
        End Get
    End Property

    'Kartenausschnitt: Bundesland Raster
    Public ReadOnly Property Bundesland_Raster() As Standard.BaseClasses.Enums.eBundeslaender
        Get
            ' Comes from cboBundesland_Raster, whose stored-setting call in the constructor passes
            ' the application's own Bundesland instead of None.
            Return cboBundesland_Raster.Bundesland
        End Get
    End Property

    'JoiningSynoneme für Rasterfrequenzliste
    Public ReadOnly Property JoinSynonymeRasterfrequenz() As Boolean
        Get
            ' Each of the three synonym checkboxes is restored from its own key in the
            ' constructor, and each of those calls passes 1 as the last argument.
            Return chkJoinSynonymeRasterfrequenz.Checked
        End Get
    End Property

    'Joining Synonyme für Rasterliste
    Public ReadOnly Property JoinSynonymeRasterliste() As Boolean
        Get
            Return chkJoinSynonymeRasterliste.Checked
        End Get
    End Property

    ' Joining Synonyme für Gruppenliste
    Public ReadOnly Property JoinSynonymeGroupList() As Boolean
        Get
            Return chkJoinSynonymeGroupList.Checked
        End Get
    End Property

    ' ArtenTyp
    Public ReadOnly Property ID_ArtenTyp() As Integer
        Get
            ' Holds the value member of the selected row in the ArtenTyp dataset. When that
            ' dataset was Nothing in the constructor, the combo stayed empty after Clear.
            Return cboArtenTyp.Value
        End Get
    End Property

    '---------------------------------------------------------------------------------------
    ' Beschreibung: Dateipfad zur Gebietsliste. Der Dateipfad muss dem Standard entsprechen:
    '               Pfad wie ein leere Shape-Datei in "ArbeitsverzeichnisGIS/Datei.shp"
    '               realativer Pfad: "Gebietsliste.shp"  => Es wird automatisch angenommen, dass sich die Gebietsliste im Arbeitsverzeichnis
    '               absoluter Pfad:  "C:/xyz/Gebietsliste.shp"
    '---------------------------------------------------------------------------------------
    Public ReadOnly Property Gebietsliste_ShapeFilePath() As String
        Get
            ' File.Exists returns False for an empty text and for a path it cannot check, so those
            ' cases yield "". File.Exists resolves a relative name such as "Gebietsliste.shp"
            ' against the process's current directory, and the text is returned unchanged rather
            ' than as a full path.
            If File.Exists(txtShapeFile.Value) = False Then Return ""
            Return txtShapeFile.Value
        End Get
    End Property

    ''' <summary>
    ''' Returned as typed, without trimming. Gebietsliste_ShapeAttributeFields compares against a
    ''' trimmed, lower-cased copy of this value.
    ''' </summary>
    Public ReadOnly Property Gebietsliste_ShapeElementsFieldName() As String
        Get
            Return txtShapeField.Value
        End Get
    End Property

    Public ReadOnly Property Gebietsliste_ShapeFile_EPSG() As Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems
        Get
            ' The EPSG choice comes from its own combo and is not checked against the file named
            ' in txtShapeFile.
            Return cboEPSGShape.EPSG
        End Get
    End Property

    '---------------------------------------------------------------------------------------
    ' Beschreibung: Aus Gebietsliste ausgewählte Elemente des Attributentyps
    '---------------------------------------------------------------------------------------
    Public ReadOnly Property Gebietsliste_ShapeElementsFieldValues() As List(Of String)
        Get
            ' Collects the Value of every checked item in list order. The result is an empty list,
            ' never Nothing, when nothing is checked.
            Dim data As New List(Of String)
            Dim i As Integer

            For i = 0 To lstGebietsliste_ShapeElements.Items.Count - 1
                If lstGebietsliste_ShapeElements.Items(i).CheckState = CheckState.Checked Then
                    ' Value.ToString() is used, so each item's Value must be non-null; the display
                    ' text plays no part.
                    data.Add(lstGebietsliste_ShapeElements.Items(i).Value.ToString())
                End If
            Next
            Return data
        End Get
    End Property

    '---------------------------------------------------------------------------------------
    ' Beschreibung: Array von Attributfeldnamen welche in der Analyse als Attributtabelle
    '               eingefügt werden können.
    '---------------------------------------------------------------------------------------
    Public ReadOnly Property Gebietsliste_ShapeAttributeFields() As List(Of String)
        Get
            ' Works like Gebietsliste_ShapeElementsFieldValues, but leaves out the field that
            ' already names the elements.
            Dim data As New List(Of String)
            Dim i As Integer
            Dim feldName As String

            For i = 0 To lstGebietsliste_ShapeFields.Items.Count - 1
                If lstGebietsliste_ShapeFields.Items(i).CheckState = CheckState.Checked Then
                    feldName = lstGebietsliste_ShapeFields.Items(i).Value.ToString()

                    ' The comparison ignores surrounding spaces and letter case, so a checked
                    ' "NAME " is skipped when the element field is "name"; this keeps the element
                    ' field from appearing twice in the result.
                    If feldName.Trim.ToLower = Me.Gebietsliste_ShapeElementsFieldName.Trim.ToLower Then Continue For
                    data.Add(feldName)
                End If
            Next
            Return data
        End Get
    End Property

    ''' <summary>
    ''' Text that IsNumber rejects becomes 0, which is the same value as the stored fallback of
    ''' StartZeitraum4. For accepted text, CInt rounds to the nearest even integer, so "1950.5"
    ''' gives 1950.
    ''' </summary>
    Public ReadOnly Property StartZeitraum1() As Integer
        Get
            If IsNumber(txtStartZeitraum1.Value) = True Then
                Return CInt(txtStartZeitraum1.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parsed like StartZeitraum1; its constructor fallback is ten years before the current year.
    ''' </summary>
    Public ReadOnly Property StartZeitraum3() As Integer
        Get
            If IsNumber(txtStartZeitraum3.Value) = True Then
                Return CInt(txtStartZeitraum3.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parsed like StartZeitraum1; its constructor fallback is 0, so without a stored value it
    ''' cannot be told apart from unreadable text.
    ''' </summary>
    Public ReadOnly Property StartZeitraum4() As Integer
        Get
            If IsNumber(txtStartZeitraum4.Value) = True Then
                Return CInt(txtStartZeitraum4.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parsed like StartZeitraum1; its constructor fallback is 25 years before the current year.
    ''' </summary>
    Public ReadOnly Property StartZeitraum2() As Integer
        Get
            If IsNumber(txtStartZeitraum2.Value) = True Then
                Return CInt(txtStartZeitraum2.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    'Max-Höhenstufe
    Public ReadOnly Property MaxHeight() As Integer
        Get
            ' Non-numeric text yields 0. The three height values are returned independently, and
            ' this class does not check how they relate to each other.
            If IsNumber(txtMaxHeight.Value) = True Then
                Return CInt(txtMaxHeight.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    'Min-Höhenstufe
    Public ReadOnly Property MinHeight() As Integer
        Get
            ' Parsed like MaxHeight; its constructor fallback is 100.
            If IsNumber(txtMinHeight.Value) = True Then
                Return CInt(txtMinHeight.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    'Steppwerte
    Public ReadOnly Property StepHeight() As Integer
        Get
            ' Parsed like MaxHeight; its constructor fallback is 100, so a value of 0 here means
            ' the text was unreadable or a 0 was stored.
            If IsNumber(txtStepHeight.Value) = True Then
                Return CInt(txtStepHeight.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' The three height checkboxes are restored with the string "1" as the last argument. CBool
    ''' turns "1" into True, just as it does the integer 1.
    ''' </summary>
    Public ReadOnly Property HeightShowNoValue() As Boolean
        Get
            Return chkHeightShowNoValue.Checked
        End Get
    End Property
    Public ReadOnly Property HeightShowLower() As Boolean
        Get
            Return chkHeightShowLower.Checked
        End Get
    End Property
    Public ReadOnly Property HeightShowHeigher() As Boolean
        Get
            Return chkHeightShowHeigher.Checked
        End Get
    End Property

    ''' <summary>
    ''' Each Show property returns its checkbox's state at the moment of reading; nothing is cached.
    ''' </summary>
    Public ReadOnly Property ShowAutor() As Boolean
        Get
            Return chkAutor.Checked
        End Get
    End Property

    Public ReadOnly Property ShowArtengruppe() As Boolean
        Get
            Return chkArtengruppe.Checked
        End Get
    End Property

    ''' <summary>
    ''' ShowSystemCode and ShowSysCode read different checkboxes (chkSystemCode and chkSysCode),
    ''' stored under the separate keys "SystemCode" and "SysCode".
    ''' </summary>
    Public ReadOnly Property ShowSystemCode() As Boolean
        Get
            Return chkSystemCode.Checked
        End Get
    End Property

    Public ReadOnly Property ShowFamily() As Boolean
        Get
            Return chkFamily.Checked
        End Get
    End Property

    Public ReadOnly Property ShowBeobachter() As Boolean
        Get
            Return chkBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property ShowHerkunft() As Boolean
        Get
            Return chkHerkunft.Checked
        End Get
    End Property

    Public ReadOnly Property ShowLetzterFund() As Boolean
        Get
            Return chkLetzterFund.Checked
        End Get
    End Property

    Public ReadOnly Property ShowNachweisjahre() As Boolean
        Get
            Return chkNachweisjahre.Checked
        End Get
    End Property

    Public ReadOnly Property ShowNachweisdaten() As Boolean
        Get
            Return chkNachweisdaten.Checked
        End Get
    End Property

    Public ReadOnly Property ShowReproduktion() As Boolean
        Get
            Return chkReproduktion.Checked
        End Get
    End Property

    Public ReadOnly Property ShowQuartiertyp() As Boolean
        Get
            Return chkQuartiertyp.Checked
        End Get
    End Property

    Public ReadOnly Property ShowSchutzstatus() As Boolean
        Get
            Return chkSchutzstatus.Checked
        End Get
    End Property

    Public ReadOnly Property ShowSysCode() As Boolean
        Get
            Return chkSysCode.Checked
        End Get
    End Property

    ''' <summary>
    ''' Unlike most of the Show checkboxes, chkEuring and chkPullus are restored with 0 as the last
    ''' argument, so without a stored value they start unchecked.
    ''' </summary>
    Public ReadOnly Property ShowEuring() As Boolean
        Get
            Return chkEuring.Checked
        End Get
    End Property

    Public ReadOnly Property ShowPullus() As Boolean
        Get
            Return chkPullus.Checked
        End Get
    End Property

    ''' <summary>
    ''' The order of steps matters: InitializeComponent creates the controls, _App must be set
    ''' before the ArtenTyp combo reads datasets through it, and every combo is cleared and filled
    ''' before its Value is restored, so the stored key can match an item.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        MyBase.New()

        InitializeComponent()

        _App = Application 'Parent Formen exitieren nicht. Deshalb ist es möglich auf die Vererbung zu verzichten und auf das Parent-Haupformular zuzugreifen. Damit entfällt ein Vererber-Code.

        ' Clear runs first, so when the ArtenTyp table is Nothing the combo ends up with no rows
        ' at all rather than with stale ones.
        With cboArtenTyp
            .Clear()
            If _App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp) IsNot Nothing Then
                .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp))
            End If
        End With

        With cboRasterIntersectsMode
            .Clear()
            ' Each key is the enum's integer value, which RasterfrequenzIntersectsMode converts
            ' back; the German captions are only display text.
            .AddItem(CInt(BaseClasses.clsEnums.eRasterfrequenzIntersectsMode.Intersects), "Geschnittene Raster")
            .AddItem(CInt(BaseClasses.clsEnums.eRasterfrequenzIntersectsMode.Intersects_25), "Geschnittene Raster (mind. 25% enthalten)")
            .AddItem(CInt(BaseClasses.clsEnums.eRasterfrequenzIntersectsMode.Intersects_50), "Geschnittene Raster (mind. 50% enthalten)")
            .AddItem(CInt(BaseClasses.clsEnums.eRasterfrequenzIntersectsMode.Intersects_75), "Geschnittene Raster (mind. 75% enthalten)")
            .AddItem(CInt(BaseClasses.clsEnums.eRasterfrequenzIntersectsMode.Intersects_100), "Komplett enthaltene Raster")
        End With

        With cboRaster_Raster
            .Clear()
            ' Only three raster types are offered, so the raster type getter can only return one
            ' of these three members.
            .AddItem(CInt(Standard.GIS.clsFunctions.eRasterType.Germany_TK_25), "TK 25")
            .AddItem(CInt(Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_10), "LAEA 10")
            .AddItem(CInt(Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_1), "LAEA 1")
        End With

        With cboRasterGenauigkeit_Raster
            .Clear()
            ' The captions run from the finest quadrant division to the whole MTB element; the
            ' keys are the eToleranz integers.
            .AddItem(CInt(BaseClasses.clsEnums.eToleranz.genau_100_bis_500_m), "Raster 256-tel Quadrant")
            .AddItem(CInt(BaseClasses.clsEnums.eToleranz.genau_500_bis_1000_m), "Raster 64-tel Quadrant")
            .AddItem(CInt(BaseClasses.clsEnums.eToleranz.Raster_16tel_Quadrant), "Raster 16-tel Quadrant")
            .AddItem(CInt(BaseClasses.clsEnums.eToleranz.Raster_4tel_Quadrant), "Raster 4-tel Quadrant")
            .AddItem(CInt(BaseClasses.clsEnums.eToleranz.Raster_Quadrant), "Raster Quadrant")
            .AddItem(CInt(BaseClasses.clsEnums.eToleranz.Raster_MTB), "Raster-Element (MTB)")
        End With

        ' Layout
        txtShapeField.IsReadOnly = True
        ' Set as a read-only textbox, so its text comes only from code, such as the stored value
        ' applied below.
        txtShapeField.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        txtShapeField.Value = "- keine Auswahl -"

        ' The last argument is given relative to the current year, so the suggested starting years
        ' move with the calendar: 100, 25 and 10 years back for periods one to three, and 0 for
        ' period four.
        txtStartZeitraum1.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum1", Now.Year - 100)
        txtStartZeitraum2.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum2", Now.Year - 25)
        txtStartZeitraum3.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum3", Now.Year - 10)
        txtStartZeitraum4.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum4", 0)

        ' The result is cast back to eBundeslaender, with None passed when nothing is stored.
        cboBundesland.Bundesland = CType(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Bundesland", Standard.BaseClasses.Enums.eBundeslaender.None), Standard.BaseClasses.Enums.eBundeslaender)
        ' Unlike the map section, the raster section falls back to the application's configured
        ' Bundesland, passed as an integer.
        cboBundesland_Raster.Bundesland = CType(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Bundesland_Raster", CInt(Application.System.Bundesland)), Standard.BaseClasses.Enums.eBundeslaender)
        cboArtenTyp.Value = CStr(CInt(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ArtenTyp", 1))) ' no eArtenTyp (LR_Brutvogelart) in this version: the first row of tblArtenTyp

        'Synoneme für die Rasterfrequenzliste verdichten oder nicht
        chkJoinSynonymeRasterfrequenz.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeRasterfrequenz", 1))
        'Synoneme für die Rasterliste-A und Rasterliste-B verdichten oder nicht
        chkJoinSynonymeRasterliste.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeRasterliste", 1))
        ' Like the two synonym checkboxes above, this one passes 1 as the last argument and goes
        ' through CBool, so a stored 0 unchecks it and any other number checks it.
        chkJoinSynonymeGroupList.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeGroupList", 1))

        chkArtengruppe.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Artengruppe", 1))
        chkFamily.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Family", 1))
        chkSystemCode.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "SystemCode", 1))
        chkAutor.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Autor", 1))
        chkBeobachter.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Beobachter", 1))
        chkHerkunft.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Herkunft", 1))
        chkLetzterFund.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LetzterFund", 1))
        chkNachweisjahre.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Nachweisjahre", 1))
        chkNachweisdaten.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Nachweisdaten", 1))
        chkReproduktion.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Reproduktion", 1))
        chkQuartiertyp.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Quartiertyp", 1))
        chkSchutzstatus.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Schutzstatus", 1))
        chkSysCode.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "SysCode", 1))
        ' CStr(CInt(...)) turns a stored 4 or "4" into the string "4", the form in which the
        ' combo's integer keys are compared.
        cboRaster_Raster.Value = CStr(CInt(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Raster", 4)))
        ' Normalized the same way as the raster type, with 1 as the last argument.
        cboRasterIntersectsMode.Value = CStr(CInt(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "RasterIntersectsMode", 1)))
        ' Normalized the same way, with 8 as the last argument.
        cboRasterGenauigkeit_Raster.Value = CStr(CInt(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "RasterGenauigkeit", 8)))
        chkPullus.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Pullus", 0))
        chkEuring.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Euring", 0))

        ' The height texts are assigned as read; the MaxHeight, MinHeight and StepHeight getters
        ' turn them into integers later.
        txtMaxHeight.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "MaxHeight", 1300)
        txtMinHeight.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "MinHeight", 100)
        txtStepHeight.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "StepHeight", 100)
        chkHeightShowHeigher.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "HeightShowHeigher", "1"))
        chkHeightShowLower.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "HeightShowLower", "1"))
        chkHeightShowNoValue.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "HeightShowNoValue", "1"))

        ' Shape
        txtShapeFile.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", "")
        ' Overwrites the field name text with the stored value, whose last argument is "". An
        ' empty result leaves Gebietsliste_ShapeAttributeFields comparing against an empty name.
        txtShapeField.Value = Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ShapeField", "")

        ' Each shape group gets two header buttons, a green select-all and a red deselect. The
        ' constant passed last tells the two buttons in a group apart.
        Call Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpShapeElements, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.clr_arrow_down_begin_green_3), "Alle Elemente auswählen", cKnopfElementeAlle)
        Call Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpShapeElements, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.clr_arrow_down_begin_red_3), "Auswahl der Elemente aufheben", cKnopfElementeKeine)

        ' These are the same pair of buttons as above, this time for the attribute-field group,
        ' with their own constants.
        Call Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpShapeFields, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.clr_arrow_down_begin_green_3), "Alle Attributfelder auswählen", cKnopfFelderAlle)
        Call Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpShapeFields, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.clr_arrow_down_begin_red_3), "Auswahl der Attributfelder aufheben", cKnopfFelderKeine)

        ' Both status labels are set up as footers before the refresh calls at the end.
        Standard.Controls.DevEx.Fusszeile.Einrichten(lblShapeElementsStatus)
        Standard.Controls.DevEx.Fusszeile.Einrichten(lblShapeFieldsStatus)

        'Text der Auswahlfelder abfragen
        RefreshShapeElementsSelectedItemsText()
        ' The two refreshes run last, once every control has its restored value.
        RefreshShapeFieldsSelectedItemsText()
    End Sub
End Class
End Namespace
