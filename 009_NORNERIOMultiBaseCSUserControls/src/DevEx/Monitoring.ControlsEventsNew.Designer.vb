Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables.Common
Imports NORNERIO.MultiBaseCS.Tables.Domains
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList.Nodes
Namespace DevEx
Partial Public Class Monitoring
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Friend WithEvents itemMap As LayoutControlItem
    Friend WithEvents itemGeo As LayoutControlItem
    Friend WithEvents itemFiles As LayoutControlItem
    Friend WithEvents itemGenetik As LayoutControlItem
    Friend WithEvents itemAnzahl As LayoutControlItem
    Friend WithEvents grpDaten As LayoutControlGroup
    Friend WithEvents itemGrid As LayoutControlItem
    Friend WithEvents itemInfo As LayoutControlItem
    Friend WithEvents Allgemein As Monitoring_Wolf_Allgemein
    Friend WithEvents MapViewer As BaseClasses.MapViewer
    Friend WithEvents GeographicItems As Daten_GeographicItems
    Friend WithEvents FileViewer As FileViewer
    Friend WithEvents Genetik As Monitoring_Wolf_Genetik
    Friend WithEvents Anzahl As Monitoring_Wolf_Anzahl
    Friend WithEvents DataGridMonitoring As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents InfoLabelBar As NORNERIO.Standard.Controls.DevEx.InfoLabelBar
    Private WithEvents _ContextMenu_Allgemein As DevExpress.Utils.Menu.DXPopupMenu
    Private WithEvents _ContextMenu_AddBeobachtung As DevExpress.Utils.Menu.DXPopupMenu

    Public Event Navigating As NavigatingEventHandler
    Public Event BeobachtungChanged As BeobachtungChangedEventHandler
    Public Event ShowDatensatz As ShowDatensatzEventHandler
    Public Event IsWriteProtectedChanged As IsWriteProtectedChangedEventHandler
    Public Event IsPreserveOrtChanged As IsPreserveOrtChangedEventHandler
    Public Event SaveOrt As SaveOrtEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event CreateBeobachter As CreateBeobachterEventHandler
    Public Event CreateHerkunft As CreateHerkunftEventHandler
    Public Event CreateSammlung As CreateSammlungEventHandler

    Public Sub New()
        _IsInit = False
        _IsLoadingGrid = False
        _IsPainted = False
        _IsZustandSetzen = False
        _App = Nothing
        _Beobachtung = Nothing
        _Ort = Nothing
        _MonitoringDaten = Nothing
        _DataTable = Nothing
        _ID_AddIn_Daten = clsEnums.eAddInType.Monitoring
        _DetailModus = eDetailModus.MapViewer
        _Beobachtung_New = False
        _GUID_Daten = ""
        _GUID_Daten_Last = ""
        _GUID_MonitoringDaten_Deleted = New List(Of String)()
        _IsWriteProtected = False
        _IsLocked = False
        _NavigationInProgress = False
        _frmSearchOrte = Nothing
        _GUID_Ort = ""
        _Flag_Basisort = False
        _MenuHelferList = New NORNERIO.Standard.DevEx.clsContextMenu()
        _ContextMenu_List = Nothing
        _MenuHelferAllgemein = New NORNERIO.Standard.DevEx.clsContextMenu()
        _ContextMenu_Allgemein = Nothing
        _MenuHelferAddBeobachtung = New NORNERIO.Standard.DevEx.clsContextMenu()
        _ContextMenu_AddBeobachtung = Nothing

        ID_AddIn = clsEnums.eAddInType.Monitoring
        InitializeComponent()

        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Raster- und Koordinatenassistent öffnen", cKnopf_RasterAssi)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Koordinate aus Code übernehmen", cKnopf_CoordsCode)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Ort suchen", cKnopf_SearchOrt)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Öffnet die Kartenanzeige", cKnopf_ShowInMap)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Zum Einzeldatensatz wechseln", cKnopf_GotoEinzeldatensatz)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Weitere Funktionen", cKnopf_AllgemeinMenu)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpWeitere, Nothing, "Neue Datei hinzufügen", cKnopf_Files_Add)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpWeitere, Nothing, "Vorhandene Datei zuordnen", cKnopf_Files_Select)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpWeitere, Nothing, "Dateien exportieren", cKnopf_Files_Zip)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.AnlegenUmschalter(grpDaten, Nothing, "Parameterinformationen anzeigen", cKnopf_ParameterInfos)
    End Sub

    Public ReadOnly Property CanShowMap As Boolean
        Get
            If GUID_Empty(GUID_Daten) AndAlso Not Beobachtung_IsNew Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Private ReadOnly Property Map As clsMap
        Get
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.Map) Then
                Dim newMap As New clsMap()
                With newMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With
                _App.Objects.AddObject(clsApplication_Objects.eObjects.Map, newMap)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.Map), clsMap)
        End Get
    End Property

    Public ReadOnly Property CanEditOrtData As Boolean
        Get
            If Me.Beobachtung Is Nothing Then
                Return False
            ElseIf Not CanEditBeobachtung Then
                Return False
            ElseIf Not GUID_Empty(GUID_Ort) Then
                Return Flag_Basisort
            Else
                Return True
            End If
        End Get
    End Property
End Class
End Namespace
