' Lets the user choose a map mode (WebTile maps or WMS services) and a map within that mode,
' restores both from per-form registry settings and saves them again on OK. Setting Application,
' which the constructor does, runs InitData. InitData fills the mode list, restores the mode,
' rebuilds the map list through RefreshMapTypes and then restores the map choice. The _IsLoading
' flag keeps the mode combo's change event from rebuilding the list while InitData assigns values.
' Cancel closes without saving.
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.WebTile

Namespace DevEx
''' <summary>
''' Dialog zur Bestimmung des Kartentyps beim Erstellen von PDF-Dateien in der FFH.
''' </summary>
Public Class frmFFHEditMapType

    ''' <summary>
    ''' Form name under which both the MapMode and MapType settings are stored.
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses.frmFFHEditMapType"

    Private _App As clsApplication
    ''' <summary>
    ''' True only while InitData runs, so cboMapMode_ValueChanged ignores the mode value it sets.
    ''' </summary>
    Private _IsLoading As Boolean = False
    Private _MapView As clsWebTileDienste = Nothing
    Private _WMSServices As clsWMSServices = Nothing

#Region "Eigenschaften"

    <ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set
            ' A Nothing value is ignored, so the current application and the loaded lists stay in
            ' place.
            If Value Is Nothing Then Exit Property
            _App = Value
            InitData()
        End Set
    End Property

    Private ReadOnly Property Maps As clsWebTileDienste
        Get
            If _MapView Is Nothing Then _MapView = New clsWebTileDienste
            Return _MapView
        End Get
    End Property

    Private ReadOnly Property WMSServices As clsWMSServices
        Get
            ' Stays Nothing while no application is set; otherwise it is loaded once for
            ' background-map layers and reused.
            If _WMSServices Is Nothing AndAlso _App IsNot Nothing Then _WMSServices = _App.NetObjects.GetWMSServices(clsWMSService.eLayerType.Hintergrundkarten)
            Return _WMSServices
        End Get
    End Property

#End Region
#Region "Konstruktor"

    Public Sub New(Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub

#End Region
#Region "Steuerung der PDF-Erstellung"

    ''' <summary>
    ''' Aktualisiert die im Dialog angezeigten Kartentypen.
    ''' </summary>
    Private Sub RefreshMapTypes()
        cboMapType.Clear()

        ' Mode 2 lists WebTile services group by group, with the Kennung text as value and the
        ' service key as display text. Mode 3 lists WMS group names. Any other value leaves the
        ' list empty.
        Select Case CInt(cboMapMode.Value)
            Case 2
                For Each Group In Maps.GruppenSortiert(Nothing)
                    For Each MapDienst In Maps.DiensteSortiert(Group.Key, Nothing)
                        cboMapType.AddItem(MapDienst.Value.Kennung.ToString(), MapDienst.Key, "", Nothing)
                    Next
                Next
            Case 3
                Dim Gruppen As List(Of String)

                ' Keyed by group name, so the groups come out alphabetically; a repeated group
                ' name makes Add throw.
                Dim WMSGruppen As New SortedList

                Gruppen = WMSServices.Groups

                For i = 0 To Gruppen.Count - 1
                    WMSGruppen.Add(Gruppen(i), Gruppen(i))
                Next

                For i = 0 To WMSGruppen.Count - 1
                    cboMapType.AddItem(WMSGruppen.Values(i).ToString(), WMSGruppen.Values(i).ToString(), "", Nothing)
                Next

        End Select

        cboMapType.SetFirstValue()
    End Sub

#End Region
#Region "Dialog anzeigen"

    Private Sub InitData()
        If Application Is Nothing Then Exit Sub
        _IsLoading = True
        cboMapMode.Clear()
        cboMapMode.AddItem(2, "WebTile-Karten", "", Nothing)
        cboMapMode.AddItem(3, "WMS-Dienste", "", Nothing)
        ' Falls back to mode 2 when no setting is stored.
        cboMapMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", CStr(2))
        ' The list is rebuilt for the restored mode first, so the stored map type is matched
        ' against that mode's entries.
        RefreshMapTypes()
        ' When nothing is stored, this fixed key is the default and matches only an entry carrying
        ' the same value.
        cboMapType.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")
        _IsLoading = False
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Both values are read back by InitData the next time the dialog opens.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", cboMapMode.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", cboMapType.Value)

        Me.Close()
    End Sub


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub cboMapMode_ValueChanged(Sender As Object) Handles cboMapMode.ValueChanged
        ' Skips the changes that InitData makes while it fills and restores the combos.
        If _IsLoading Then Exit Sub
        RefreshMapTypes()
    End Sub

#End Region

End Class

End Namespace
