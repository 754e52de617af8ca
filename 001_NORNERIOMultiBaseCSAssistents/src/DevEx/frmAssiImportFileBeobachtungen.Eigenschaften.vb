' Partial class of the observation import wizard form that exposes the user's wizard choices and
' builds the form's initial state. Read-only properties turn page controls into plain values:
' source file, table, the chosen column names for place and coordinate data, default EPSG and
' tolerance, and the place-assignment mode. Helpers for species lookup, species search and target
' fields are created lazily on first access, and the search dialog is shared through the
' application's object registry. The constructor stores the application before calling InitForm,
' because InitForm reads its version, registry and resources. InitForm sets page texts and grid
' options, restores a checkbox from the registry, and builds the value-mapping grid's context menu
' with one placeholder-species entry per category that has one.
Option Explicit On
Option Strict On

Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsCoordinateSystems
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.Utils.Menu

Namespace DevEx
Partial Public Class frmAssiImportFileBeobachtungen
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region " Variablen "

    Private _AllFields As New Dictionary(Of String, String)
    ''' <summary>
    ''' SortedList keeps each column's values unique and ordered by key, so adding a value twice
    ''' under the same key throws rather than duplicating.
    ''' </summary>
    Private _DistinctValues As New Dictionary(Of String, SortedList(Of String, String)) 'ColumnName, UniqueValues
    Private _DistinctValuesFields As New Dictionary(Of String, String) 'UniqueValues, FieldName

    Private _DataGrid_FieldMapping_Painted As Boolean = False
    Private _DataGrid_ValueMapping_Painted As Boolean = False


#End Region

#Region " Eigenschaften "

    ''' <summary>
    ''' Created and loaded once, on the first read, with Load(True, False). Every later read returns
    ''' that same instance without reloading.
    ''' </summary>
    Private ReadOnly Property ArtLookup As clsArtStringLookup
        Get
            If _ArtLookup Is Nothing Then
                _ArtLookup = New clsArtStringLookup(Application)
                _ArtLookup.Load(True, False)
            End If
            Return _ArtLookup
        End Get
    End Property

    ''' <summary>
    ''' The search dialog is a single instance shared through Application.Objects. It is created and
    ''' registered only when no entry exists, and it is then always fetched from the registry, so an
    ''' instance another caller registered is reused.
    ''' </summary>
    Private ReadOnly Property SearchArt As UserControls.DevEx.frmSearchArt
        Get
            If _SearchArt Is Nothing Then
                If Not Application.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
                    _SearchArt = New UserControls.DevEx.frmSearchArt(Application)
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, _SearchArt)
                End If
                ' CType throws InvalidCastException if the registry holds an object of another
                ' type under this key.
                _SearchArt = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), UserControls.DevEx.frmSearchArt)
                ' These settings are applied only on this form's first access, and they overwrite
                ' whatever another user of the shared dialog set. RefreshForm then applies them,
                ' and later reads return the cached dialog without resetting anything.
                With _SearchArt
                    .UseFilterArtentyp = False
                    .CanSearchChilds = False
                    .Kategorie_Locked = False
                    .Include_DummyArt = True
                    .Include_Negativnachweis = False
                    .Include_NichtKartiert = False
                    .Root_SystemCode = ""
                    .Root_Gruppe = 0
                    .MultiSelect = False
                    .Kategorie_Init = eKategorie.Amphibien_Reptilien
                    .RefreshForm()
                End With
            End If
            Return _SearchArt
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until data has been loaded. ImportMode checks this field and the feature list
    ''' to decide the import type.
    ''' </summary>
    Public ReadOnly Property Import_DataTable As DataTable
        Get
            Return _Import_DataTable
        End Get
    End Property

    Public ReadOnly Property Import_Features As List(Of Vektorobjekt)
        Get
            Return _Import_Features
        End Get
    End Property

    Private ReadOnly Property ImportTargetFields As clsImportTargetFields
        Get
            ' Lazily created on first read and reused afterwards.
            If _ImportTargetFields Is Nothing Then _ImportTargetFields = New clsImportTargetFields(Application)
            Return _ImportTargetFields
        End Get
    End Property

    Private _FieldMapping As New Dictionary(Of String, clsImportTargetField)
    ''' <summary>
    ''' Returns the live dictionary rather than a copy, so callers that add or remove entries change
    ''' the form's mapping directly.
    ''' </summary>
    Public ReadOnly Property FieldMapping As Dictionary(Of String, clsImportTargetField)
        Get
            Return _FieldMapping
        End Get
    End Property

    Private _ValueMapping As New Dictionary(Of String, String) 'Key=Feldwert, Value=neuer Feldwert
    ''' <summary>
    ''' Same live instance as the backing field, so edits made through this property are what the
    ''' form later reads.
    ''' </summary>
    Public ReadOnly Property ValueMapping As Dictionary(Of String, String)
        Get
            Return _ValueMapping
        End Get
    End Property

    Public ReadOnly Property TableName As String
        Get
            ' Reads the combo box that InitForm hides, so the value reflects whatever was set on
            ' it in code.
            Return cboDataTable.Value
        End Get
    End Property

    Public ReadOnly Property Filename As String
        Get
            ' Trimmed, so an input of only spaces yields an empty string.
            Return txtFileName.Value.Trim
        End Get
    End Property

    Public ReadOnly Property EscapeOptimizeBeobachterNames As Boolean
        Get
            ' The initial state comes from the registry in InitForm.
            Return chkEscapeOptimizeBeobachterNames.Checked
        End Get
    End Property


    ''' <summary>
    ''' Each FieldName_ property follows this pattern: trim the text, then compare it
    ''' case-insensitively with the placeholder "- keine Auswahl -". For example, "  - KEINE AUSWAHL
    ''' - " returns "", while "  Biotop " returns "Biotop", so an empty result means no column was
    ''' chosen.
    ''' </summary>
    Public ReadOnly Property FieldName_Biotop As String
        Get
            If txt_FieldName_Biotop.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_Biotop.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_GUID_Ort As String
        Get
            If txt_FieldName_GUID_Ort.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_GUID_Ort.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_Hoehe As String
        Get
            If txt_FieldName_Hoehe.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_Hoehe.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_Ortsbezeichnung As String
        Get
            If txt_FieldName_Ortsbezeichnung.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_Ortsbezeichnung.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_OrtsbezeichnungZusatz As String
        Get
            If txt_FieldName_OrtsbezeichnungZusatz.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_OrtsbezeichnungZusatz.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_Region As String
        Get
            If txt_FieldName_Region.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_Region.Value.Trim
            End If
        End Get
    End Property


    Public ReadOnly Property FieldName_X As String
        Get
            If txt_FieldName_X.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_X.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_Y As String
        Get
            If txt_FieldName_Y.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_Y.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_EPSG As String
        Get
            If txt_FieldName_EPSG.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_EPSG.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_MTB As String
        Get
            If txt_FieldName_MTB.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_MTB.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_MTBQ As String
        Get
            If txt_FieldName_MTBQ.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_MTBQ.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_Raster As String
        Get
            ' Reads txt_FieldName_Rasterwert, so the property name and the control name differ
            ' here.
            If txt_FieldName_Rasterwert.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_Rasterwert.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property FieldName_Toleranz As String
        Get
            If txt_FieldName_Toleranz.Value.Trim.ToUpper = "- keine Auswahl -".ToUpper Then
                Return ""
            Else
                Return txt_FieldName_Toleranz.Value.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property Standard_EPSG As eKnownEPSGSystems
        Get
            ' Taken directly from the EPSG picker control, with no placeholder check.
            Return txt_Standard_EPSG.EPSG
        End Get
    End Property

    Public ReadOnly Property Standard_ID_Toleranz As Integer
        Get
            ' Returns 0 whenever the trimmed text is not accepted by IsNumber; otherwise it
            ' returns CInt of that text. If IsNumber accepts a fractional value such as "2.5",
            ' CInt rounds it to the nearest even integer, giving 2, and a value outside the
            ' Integer range throws OverflowException.
            If IsNumber(CStr(NZ(txt_Standard_Toleranz.Value, "")).Trim) Then Return CInt(CStr(NZ(txt_Standard_Toleranz.Value, "")).Trim) Else Return 0
        End Get
    End Property

    Private ReadOnly Property ImportMode As eImportMode
        Get
            ' Features take precedence, so when both the feature list and the table are set, the
            ' mode is Features. None is returned only when neither is set.
            If _Import_Features IsNot Nothing Then
                Return eImportMode.Features
            ElseIf _Import_DataTable IsNot Nothing Then
                Return eImportMode.DataTable
            Else
                Return eImportMode.None
            End If
        End Get
    End Property

    Public ReadOnly Property CreateOrtszuordnung As eCreateOrtszuordnung
        Get
            ' Zuordnen wins over Basisort if both are checked. Keine is the fallback when
            ' neither option is checked.
            If optOrtszuordnung_Referenz.Checked Then Return eCreateOrtszuordnung.Zuordnen
            If optOrtszuordnung_Basisort.Checked Then Return eCreateOrtszuordnung.Basisort
            Return eCreateOrtszuordnung.Keine
        End Get
    End Property

    ''' <summary>
    ''' Defaults to Nothing, but nearly every member here dereferences it without a check, so it
    ''' must be set before any of them run.
    ''' </summary>
    Public Property Application As clsApplication = Nothing

#End Region

#Region " New "

    ''' <summary>
    ''' InitializeComponent runs first so the controls exist. Application is assigned before
    ''' InitForm because InitForm uses Application.Version, the registry, resources and Functions.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Application = Application

        InitForm()

    End Sub

#End Region

#Region " InitForm "

    ''' <summary>
    ''' WithEvents allows methods with Handles clauses to receive this dialog's events. It stays
    ''' Nothing until it is assigned.
    ''' </summary>
    Private WithEvents _ProgressSenke As NORNERIO.Standard.Components.Forms.DevEx.clsProgressSinkDialog = Nothing

    Private Sub InitForm()
        ' Ensures that only the first placeholder-species item actually added to the menu starts a
        ' separator group.
        Dim ItemIstErsterEintrag As Boolean = True

        Text = "Universal Import"

        WizardControl.HilfeSichtbar = True

        With Page_Properties
            .DescriptionText = "Legen Sie weitere Importoptionen fest."
            .Text = "Weitere Optionen"
        End With

        With Page_ReferenceMapping
            .DescriptionText = "Legen Sie die Zuordnung für die enthaltenen Feldwerte fest."
            .Text = "Wertzuordnung"
        End With

        With Page_FieldMapping
            .DescriptionText = "Legen Sie die Zuordnung für die enthaltenen Datenfelder fest."
            .Text = "Feldzuordnung"
        End With

        With Page_Fundort
            .DescriptionText =
                "Legen Sie die Eigenschaften zur Erstellung der Ortsinformationen fest." & vbNewLine &
                "Für eine Ortszuordnung werden die Felder Ortsbezeichnung, Synonyme und Nummer geprüft."
            .Text = "Fundort"
        End With

        With Page_Fundpunkt
            .DescriptionText = "Legen Sie die Eigenschaften zur Erstellung der Fundpunkte fest."
            .Text = "Fundpunkt"
        End With

        With Page_File
            .DescriptionText = "Wählen Sie die Importdatei aus."
            .Text = "Quelldatei"
        End With
        Page_File.Text = "Quelldatei"

        ' The BaseWebFX app type offers only spreadsheet formats, so it gets a shorter list of
        ' file types.
        If Application.Version.AppType = clsEnums.eAppType.BaseWebFX Then
            Page_File.DescriptionText = "Wählen Sie eine Quelldatei für Ihren Import aus." & vbNewLine &
                "Sie können Dateien vom Typ *.xlsx oder *.ods verwenden."
        Else
            Page_File.DescriptionText = "Wählen Sie eine Quelldatei für Ihren Import aus." & vbNewLine &
                "Sie können Dateien vom Typ *.shp, *.xlsx, *.ods, *.mdb oder *.accdb verwenden."
        End If

        SymbolSetzen(cKnopfExportMapping, eIcons16.Icon_1022)
        SymbolSetzen(cKnopfImportMapping, eIcons16.Icon_2145)
        SymbolSetzen(cKnopfExportMappingItems, eIcons16.ArtTextDokument)
        SymbolSetzen(cKnopfSetArtMapping, eIcons16.Icon_BioArt)

        ' Both controls start hidden.
        cboDataTable.Visible = False
        KnopfZeigen(cKnopfSetArtMapping, False)

        ' Both grids are locked: columns cannot be reordered or resized, rows cannot be resized,
        ' there are no row headers, and only one row can be selected at a time.
        With DataGrid_FieldMapping
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .MultiSelect = False

        End With

        With DataGrid_ValueMapping
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .MultiSelect = False
        End With

        ' Only the stored value "1" checks the box. The default "0", and any other stored value,
        ' leaves it unchecked.
        If Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "EscapeOptimizeBeobachterNames", "0") = "1" Then
            chkEscapeOptimizeBeobachterNames.Checked = True
        Else
            chkEscapeOptimizeBeobachterNames.Checked = False ' default
        End If

        ' The two fixed entries, set and remove, come first, and the placeholder-species entries
        ' follow below a separator.
        Dim ContextMenuItem_Set As New DXMenuItem("Wertzuordnung festlegen")
        Dim ContextMenuItem_Remove As New DXMenuItem("Wertzuordnung entfernen")

        ContextMenuItem_Set.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_BioArt)

        _ContextMenu_ValueMapping = New DXPopupMenu
        _ContextMenu_ValueMapping.Items.Add(ContextMenuItem_Set)
        _ContextMenu_ValueMapping.Items.Add(ContextMenuItem_Remove)

        AddHandler ContextMenuItem_Set.Click, AddressOf ContextMenu_ValueMapping_Set_Click
        AddHandler ContextMenuItem_Remove.Click, AddressOf ContextMenu_ValueMapping_Remove_Click

        ' The seven categories are handled in this fixed order. A category whose
        ' placeholder-species ID is 0 gets no menu item.
        For Each Kategorie As eKategorie In {eKategorie.Amphibien_Reptilien, eKategorie.Fische, eKategorie.Saeugetiere,
                                             eKategorie.Voegel, eKategorie.Wirbellose, eKategorie.Pflanzen, eKategorie.Pilze}

            Dim ID_Art_DummyArt As Integer = Application.NetObjects.Functions.Get_ID_Art_DummyArt(Kategorie)
            If ID_Art_DummyArt = 0 Then Continue For

            Dim ContextMenuItem_DummyArt As DXMenuItem = Nothing
            Select Case Kategorie
                Case eKategorie.Amphibien_Reptilien
                    ContextMenuItem_DummyArt = New DXMenuItem("Nicht eingepflegte Art (Amphibien/Reptilien)")
                    ContextMenuItem_DummyArt.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_Organigramm)
                Case eKategorie.Fische
                    ContextMenuItem_DummyArt = New DXMenuItem("Nicht eingepflegte Art (Fische)")
                    ContextMenuItem_DummyArt.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_OrgaChart)
                Case eKategorie.Saeugetiere
                    ContextMenuItem_DummyArt = New DXMenuItem("Nicht eingepflegte Art (Säugetiere)")
                    ContextMenuItem_DummyArt.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_OrgChart)
                Case eKategorie.Voegel
                    ContextMenuItem_DummyArt = New DXMenuItem("Nicht eingepflegte Art (Vögel)")
                    ContextMenuItem_DummyArt.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_OrganizationChart)
                Case eKategorie.Wirbellose
                    ContextMenuItem_DummyArt = New DXMenuItem("Nicht eingepflegte Art (Wirbellose)")
                    ContextMenuItem_DummyArt.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_Orgchart2)
                Case eKategorie.Pflanzen
                    ContextMenuItem_DummyArt = New DXMenuItem("Nicht eingepflegte Art (Pflanzen)")
                    ContextMenuItem_DummyArt.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_Hierarchie)
                Case eKategorie.Pilze
                    ContextMenuItem_DummyArt = New DXMenuItem("Nicht eingepflegte Art (Pilze)")
                    ContextMenuItem_DummyArt.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Icon_Hierarchy)
            End Select

            ' This guard only matters if a category without a matching Case branch is added to the
            ' array above, since such a category would leave the item Nothing.
            If ContextMenuItem_DummyArt Is Nothing Then Continue For
            ' The Tag carries the placeholder species ID so that the shared click handler knows
            ' which species was chosen.
            ContextMenuItem_DummyArt.Tag = ID_Art_DummyArt

            ' The separator goes to the first item actually added, not necessarily the amphibian
            ' one. For example, if Amphibien_Reptilien and Fische both return ID 0, the
            ' Saeugetiere item begins the group.
            If ItemIstErsterEintrag Then
                ContextMenuItem_DummyArt.BeginGroup = True
                ItemIstErsterEintrag = False
            End If

            ' Every placeholder item shares one handler, which tells the items apart only by their
            ' Tag.
            AddHandler ContextMenuItem_DummyArt.Click, AddressOf ContextMenu_ValueMapping_DummyArt_Click
            _ContextMenu_ValueMapping.Items.Add(ContextMenuItem_DummyArt)

        Next

        ' The menu is attached only after all items have been added, so the grid receives the
        ' complete menu.
        DataGrid_ValueMapping.ContextMenuDev = _ContextMenu_ValueMapping

    End Sub

#End Region


End Class

End Namespace
