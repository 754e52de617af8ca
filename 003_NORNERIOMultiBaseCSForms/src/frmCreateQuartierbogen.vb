' Collects the options for a per-location PDF sheet, restores them from the per-application
' registry settings, saves them again and passes them to clsQuartierbogenPDF. Setting Application,
' which the constructor does, runs InitData; InitData fills every list and applies the stored
' values while _IsLoading keeps the map-mode handler quiet. RefreshMapTypes fills the map-type
' list from either the lazily loaded web tile providers or the WMS service groups, depending on
' the chosen mode. The OK click first saves every setting and then builds the PDF, which is shown
' in a frmShowPDF window, or a warning appears if none comes back. The caller must set GUID_Ort
' before OK, or no document is built.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.GIS
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System

Public Class frmCreateQuartierbogen

    ''' <summary>
    ''' All settings of this form are stored under this name together with the application title, so
    ''' the names used in InitData and in the OK handler must match.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmCreateQuartierbogen"

    Private _App As clsApplication

    ''' <summary>
    ''' True while InitData fills the controls, so that setting cboMapMode.Value there does not
    ''' start an extra RefreshMapTypes through the change handler.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Filled on first access by the GMapMaps and WMSServices properties and reused afterwards.
    ''' </summary>
    Private _GMapMap As clsGMapMaps = Nothing
    Private _WMSServices As clsWMSServices = Nothing


    ''' <summary>
    ''' Id of the location to print; if it is empty, OK saves the settings but builds no document.
    ''' </summary>
    Public Property GUID_Ort As String = ""

    <ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(New_App As clsApplication)
            ' A Nothing value is ignored, so the previous application and the control contents
            ' stay; any other value reloads every control from the registry and drops unsaved
            ' edits.
            If New_App Is Nothing Then Exit Property
            _App = New_App
            InitData()
        End Set
    End Property


    Private ReadOnly Property GMapMaps As clsGMapMaps
        Get
            ' Loaded only once; unlike WMSServices there is no check on _App, so this needs
            ' Application to be set first.
            If _GMapMap Is Nothing Then
                _GMapMap = _App.NetObjects.GetWMTSProvider()
            End If
            Return _GMapMap
        End Get
    End Property


    Private ReadOnly Property WMSServices As clsWMSServices
        Get
            ' While no application is set this stays Nothing, and the load is tried again on the
            ' next access.
            If _WMSServices Is Nothing AndAlso Not _App Is Nothing Then
                _WMSServices = _App.NetObjects.GetWMSServices(clsWMSService.eLayerType.WMS)
            End If
            Return _WMSServices
        End Get
    End Property


    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

    ''' <summary>
    ''' In raster mode an item's value is the provider Id as text and its caption is the provider
    ''' key; in WMS mode value and caption are both the group name. SetFirstValue then selects the
    ''' first entry, so switching the mode never keeps an entry from the other list.
    ''' </summary>
    Private Sub RefreshMapTypes()
        Dim vMapTypes As KeyValuePair(Of String, String)
        Dim vMapType As KeyValuePair(Of String, GMap.NET.MapProviders.GMapProvider)
        cboMapType.Clear()
        ' Any other mode leaves the list empty.
        Select Case CInt(cboMapMode.Value)
            Case eMapImageModus.RasterKarte
                ' The outer loop walks the sorted provider groups, and the inner loop walks each
                ' group's sorted providers.
                For Each vMapTypes In GMapMaps.GetMapProviderGroupsSorted(Nothing) ' Liste mit Karten-Typen
                    For Each vMapType In GMapMaps.GetMapProvidersSorted(vMapTypes.Key, Nothing) ' Liste mit Karten
                        cboMapType.AddItem(vMapType.Value.Id.ToString, vMapType.Key, "", Nothing)
                    Next
                Next
            Case eMapImageModus.WMSDienste
                Dim vMapTypes1 As Collection = WMSServices.Groups
                ' The SortedList orders the group names alphabetically; a name that appears twice
                ' in Groups makes Add throw.
                Dim vList As New SortedList
                ' Collection indexes start at 1, while the SortedList below is read from 0.
                For Index As Integer = 1 To vMapTypes1.Count
                    vList.Add(vMapTypes1.Item(Index), vMapTypes1.Item(Index))
                Next
                For Index As Integer = 0 To vList.Count - 1
                    cboMapType.AddItem(vList.Values(Index).ToString, vList.Values(Index).ToString, "", Nothing)
                Next
            Case Else
        End Select
        cboMapType.SetFirstValue()
    End Sub


    Private Sub InitData()

        If _App Is Nothing Then Exit Sub

        _IsLoading = True

        cboMapMode.Clear()
        cboMapMode.AddItem(CInt(eMapImageModus.RasterKarte), "WebTile-Karten", "", Nothing)
        cboMapMode.AddItem(CInt(eMapImageModus.WMSDienste), "WMS-Dienste", "", Nothing)
        ' Falls back to web tile maps when no mode is stored.
        cboMapMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", eMapImageModus.RasterKarte)


        ' The list must be filled before MapType is assigned, because that value selects one of
        ' its entries.
        RefreshMapTypes()
        ' The fixed id is only the default used when no MapType is stored.
        cboMapType.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")

        cboBuffer.Clear()
        cboBuffer.AddItem("100", "100", "", Nothing)
        cboBuffer.AddItem("250", "250", "", Nothing)
        cboBuffer.AddItem("500", "500", "", Nothing)
        cboBuffer.AddItem("1000", "1000", "", Nothing)
        ' Flags are stored as "0" or "1" strings and are converted implicitly when assigned to
        ' Checked.
        chkUsePuffer.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UsePuffer", "0")
        ' The stored buffer is applied only if it is numeric; otherwise cboBuffer keeps what the
        ' list setup left.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", "500")) Then
            cboBuffer.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", "500")
        End If
        chkUseMassstabsleiste.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMassstabsleiste", "1")


        chkPrintArten.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintArten", "1")
        chkPrintDokumentation.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintDokumentation", "1")
        chkPrintImages.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintImages", "1")
        chkPrintBemerkungen.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBemerkungen", "1")
        chkPrintOnlyArtenImQuartier.Checked = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOnlyArtenImQuartier", "0")

        txtPrintJahresbereich.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahresbereich", "")

        cboArtname.Clear()
        cboArtname.AddItem(1, "Deutsche Artbezeichnung", "", Nothing)
        cboArtname.AddItem(2, "Wissenschaftliche Artbezeichnung", "", Nothing)
        ' CInt turns the stored "1" or "2" into the integer item values added above.
        cboArtname.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Artname", "1"))

        ' With sorting off, the entries keep the order listed; each value is a sort expression
        ' such as "Datum DESC" that is later passed to Sorted.
        cboSortierung.IsSorted = False
        cboSortierung.Clear()
        cboSortierung.AddItem("Art", "Artbezeichnung", "", Nothing)
        cboSortierung.AddItem("Datum", "Datum (aufsteigend)", "", Nothing)
        cboSortierung.AddItem("Datum DESC", "Datum (absteigend)", "", Nothing)
        cboSortierung.AddItem("Anzahl_Min", "Anzahl (aufsteigend)", "", Nothing)
        cboSortierung.AddItem("Anzahl_Min DESC", "Anzahl (absteigend)", "", Nothing)
        cboSortierung.AddItem("AnzahlAdult", "Anzahl (adult, aufsteigend)", "", Nothing)
        cboSortierung.AddItem("AnzahlAdult DESC", "Anzahl (adult, absteigend)", "", Nothing)
        cboSortierung.AddItem("AnzahlJuvenil", "Anzahl (juvenil, aufsteigend)", "", Nothing)
        cboSortierung.AddItem("AnzahlJuvenil DESC", "Anzahl (juvenil, absteigend)", "", Nothing)
        cboSortierung.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sortierung", "Art")

        _IsLoading = False

    End Sub


    ''' <summary>
    ''' Settings are saved before the PDF is built, so they persist even if building fails; the
    ''' dialog stays open afterwards.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", cboMapMode.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", cboMapType.Value)
        ' Booleans are written as "1" or "0", the same format InitData reads back.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UsePuffer", IIf(chkUsePuffer.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMassstabsleiste", IIf(chkUseMassstabsleiste.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", cboBuffer.Value)

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintArten", IIf(chkPrintArten.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintDokumentation", IIf(chkPrintDokumentation.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintImages", IIf(chkPrintImages.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBemerkungen", IIf(chkPrintBemerkungen.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOnlyArtenImQuartier", IIf(chkPrintOnlyArtenImQuartier.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahresbereich", txtPrintJahresbereich.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Artname", cboArtname.Value)

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sortierung", cboSortierung.Value)

        CreateQuartierbogen()

    End Sub


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub


    ''' <summary>
    ''' Copies every option onto a new clsQuartierbogenPDF, sets the map source for the chosen mode
    ''' and shows the result.
    ''' </summary>
    Private Sub CreateQuartierbogen()

        ' Returns silently when no location id is set.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Exit Sub

        Dim vQuartierbogenCreator As New clsQuartierbogenPDF
        With vQuartierbogenCreator
            .Application = _App
            .GUID_Ort = GUID_Ort
            .MapModus = cboMapMode.Value
            ' Both map sources start empty, and only the one that fits the mode is filled below.
            .MapImageProviderGUID = ""
            .MapImageWMSServiceGroupUser = ""
            ' A non-numeric buffer leaves Puffer at the creator's own value.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBuffer.Value) Then .Puffer = cboBuffer.Value
            .UsePuffer = chkUsePuffer.Checked
            .UseMassstabsleiste = chkUseMassstabsleiste.Checked
            .IsPrintArten = chkPrintArten.Checked
            .IsPrintBemerkungen = chkPrintBemerkungen.Checked
            .IsPrintDokumentation = chkPrintDokumentation.Checked
            .IsPrintImages = chkPrintImages.Checked
            .IsPrintOnlyArtenImQuartier = chkPrintOnlyArtenImQuartier.Checked

            .QueryJahr = txtPrintJahresbereich.Value
            .ArtDisplayModus = cboArtname.Value

            .Sorted = cboSortierung.Value
        End With

        ' The mode decides what cboMapType.Value means: a provider id for raster maps, a group
        ' name for WMS.
        Select Case vQuartierbogenCreator.MapModus
            Case eMapImageModus.RasterKarte
                vQuartierbogenCreator.MapImageProviderGUID = cboMapType.Value.Trim()
            Case eMapImageModus.WMSDienste
                ' The match ignores case and surrounding spaces; for example " LUFTBILD " becomes
                ' "luftbild" and picks the Luftbild enum value, while any other group name is
                ' passed on as text through MapImageWMSServiceGroupUser.
                Select Case cboMapType.Value.Trim().ToLower
                    Case "Luftbild".ToLower
                        vQuartierbogenCreator.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
                    Case "Topographische Karte".ToLower
                        vQuartierbogenCreator.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Topographische_Karte
                    Case Else
                        vQuartierbogenCreator.MapImageWMSServiceGroupUser = cboMapType.Value.Trim()
                End Select
            Case Else
        End Select

        ' A Nothing result means the document could not be built.
        Dim vPDFDocument As Syncfusion.Pdf.PdfDocument = vQuartierbogenCreator.GetPDFDocumentEx

        If vPDFDocument Is Nothing Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("Die Zusammenfassung konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else

            Dim vFrmShowPDF As New frmShowPDF(_App.Version.AppTitle)
            With vFrmShowPDF
                .Text = _App.Version.AppTitle
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(RessourcenFiles.eIcons16.Quartierbogen)
                .ShowIcon = True
                .ShowInTaskbar = False
                ' The viewer is shown without blocking before the document loads, so the dialog
                ' stays usable.
                .Show()
                .LoadDocument(vPDFDocument)
                Cursor.Current = Cursors.Default
            End With
            Cursor.Current = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Changes made while InitData is loading are ignored, because InitData calls RefreshMapTypes
    ''' itself at the right moment.
    ''' </summary>
    Private Sub cboMapMode_ValueChanged(ByVal Sender As Object) Handles cboMapMode.ValueChanged
        If _IsLoading = True Then
            Exit Sub
        Else
            RefreshMapTypes()
        End If
    End Sub
End Class
