' Collects the options for a Quartierbogen PDF of one place, restores them from saved form
' settings, and stores them again when OK is pressed before the PDF is built and shown. Assigning
' Application fills every combo box and checkbox through InitData, and _IsLoading keeps the
' map-mode handler quiet while that happens. The map-type list depends on the chosen map mode:
' RefreshMapTypes lists either web tile services grouped and sorted, or WMS groups sorted by name.
' GUID_Ort must be set before the form is shown for the title to name the place, and before OK for
' any document to be produced.
Imports System.ComponentModel
Imports System.IO

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class frmCreateQuartierbogen

  Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Const"
  ''' <summary>
  ''' Key under which every setting of this form is saved and read, together with the application
  ''' title.
  ''' </summary>
  Private Const cRegistryName As String = "Forms.frmCreateQuartierbogen"
#End Region

#Region "Variables"
  Private _App As clsApplication
  ''' <summary>
  ''' True while InitData fills the controls, so value changes raised during filling do not rebuild
  ''' the map-type list; InitData calls RefreshMapTypes itself once the mode is restored.
  ''' </summary>
  Private _IsLoading As Boolean = False

  ''' <summary>
  ''' Lazily filled caches, loaded on first use of Maps or WMSServices and kept for the form's
  ''' lifetime.
  ''' </summary>
  Private _MapView As clsWebTileDienste = Nothing
  Private _WMSServices As clsWMSServices = Nothing
#End Region

#Region "Properties"

  ''' <summary>
  ''' Identifies the place; while it is empty, OnShown shows the generic title and
  ''' CreateQuartierbogen returns without building anything.
  ''' </summary>
  Public Property GUID_Ort As String = ""

  <Browsable(False)>
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      ' Assigning Nothing is ignored, so the previous application stays and the controls are not
      ' refilled.
      If value Is Nothing Then Return
      _App = value
      InitData()
    End Set
  End Property

  Private ReadOnly Property Maps As clsWebTileDienste
    Get
      ' Needs _App to be set, unlike WMSServices, which checks for it.
      If _MapView Is Nothing Then _MapView = _App.NetObjects.GetWebTileDienste()
      Return _MapView
    End Get
  End Property

  Private ReadOnly Property WMSServices As clsWMSServices
    Get
      ' Returns Nothing while no application has been assigned.
      If _WMSServices Is Nothing AndAlso _App IsNot Nothing Then _WMSServices = _App.NetObjects.GetWMSServices(clsWMSService.eLayerType.ebbWMS)
      Return _WMSServices
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Application is assigned after InitializeComponent so that the controls exist when InitData
  ''' fills them.
  ''' </summary>
  Public Sub New(Application As clsApplication)
    MyBase.New()

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.Application = Application
  End Sub

  Protected Overrides Sub OnShown(e As EventArgs)
    MyBase.OnShown(e)

    Dim Bezeichnung As String = ""
    ' Looks up Ortsbezeichnung in tblGeometrie for this GUID; NZ turns a missing or null value
    ' into "".
    If Application IsNot Nothing AndAlso Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
      Bezeichnung = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.Database.DLookup("Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)), ""))
      Bezeichnung = Bezeichnung.Trim
    End If

    ' A designation that is empty or only whitespace falls back to the generic title.
    If Bezeichnung = "" Then
      Root.Text = "Einstellungen des Quartierbogens"
    Else
      Root.Text = "Quartier: " & Bezeichnung
    End If
  End Sub

  Private Sub cboMapMode_ValueChanged(Sender As Object) Handles cboMapMode.ValueChanged
    If _IsLoading Then Return
    RefreshMapTypes()
  End Sub

  ''' <summary>
  ''' Every control value is saved as a string under cRegistryName before the document is built; the
  ''' form itself stays open.
  ''' </summary>
  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", cboMapMode.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", cboMapType.Value)
    ' Checkboxes are stored as "1" or "0", which InitData turns back into booleans with CBool.
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UsePuffer", CStr(IIf(chkUsePuffer.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMassstabsleiste", CStr(IIf(chkUseMassstabsleiste.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", cboBuffer.Value)

    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintArten", CStr(IIf(chkPrintArten.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintDokumentation", CStr(IIf(chkPrintDokumentation.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintImages", CStr(IIf(chkPrintImages.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBemerkungen", CStr(IIf(chkPrintBemerkungen.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOnlyArtenImQuartier", CStr(IIf(chkPrintOnlyArtenImQuartier.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahresbereich", txtPrintJahresbereich.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Artname", cboArtname.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sortierung", cboSortierung.Value)

    CreateQuartierbogen()
  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    Close()
  End Sub

  ''' <summary>
  ''' Order matters: the map mode is restored first, the map-type list is built for that mode, and
  ''' only then is the saved map type selected, because the list has no matching item before it is
  ''' built.
  ''' </summary>
  Private Sub InitData()
    If Application Is Nothing Then Return
    _IsLoading = True
    cboMapMode.Clear()
    cboMapMode.AddItem(CInt(clsEnums.eMapImageModus.WebTileServer), "WebTile-Karten", "", Nothing)
    cboMapMode.AddItem(CInt(clsEnums.eMapImageModus.WMS), "WMS-Dienste", "", Nothing)
    cboMapMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", CStr(clsEnums.eMapImageModus.WebTileServer))
    RefreshMapTypes()
    cboMapType.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")

    cboBuffer.Clear()
    cboBuffer.AddItem("100", "100", "", Nothing)
    cboBuffer.AddItem("250", "250", "", Nothing)
    cboBuffer.AddItem("500", "500", "", Nothing)
    cboBuffer.AddItem("1000", "1000", "", Nothing)
    ' CBool turns the stored "1" into True and "0" into False.
    chkUsePuffer.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UsePuffer", "0"))
    ' The saved buffer is applied only when it is numeric; otherwise the combo box keeps its
    ' current state.
    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", "500")) Then cboBuffer.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", "500")

    chkUseMassstabsleiste.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMassstabsleiste", "1"))
    chkPrintArten.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintArten", "1"))
    chkPrintDokumentation.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintDokumentation", "1"))
    chkPrintImages.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintImages", "1"))
    chkPrintBemerkungen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBemerkungen", "1"))
    chkPrintOnlyArtenImQuartier.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOnlyArtenImQuartier", "0"))
    txtPrintJahresbereich.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Jahresbereich", "")
    cboArtname.Clear()
    cboArtname.AddItem(CInt(clsEnums.eArtDisplayModus.Art_Deutsch), "Deutsche Artbezeichnung", "", Nothing)
    cboArtname.AddItem(CInt(clsEnums.eArtDisplayModus.Art_Wissenschaftlich), "Wissenschaftliche Artbezeichnung", "", Nothing)
    ' CInt followed by CStr normalises the stored text, so a saved "01" selects the item with
    ' value "1".
    cboArtname.Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Artname", "1")))

    ' Sorting is switched off before the items are added; each item key is an ORDER BY style term
    ' with an optional DESC, passed unchanged to the document's Sorted property.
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

  Private Sub RefreshMapTypes()
    cboMapType.Clear()
    ' The mode value is converted with CInt, so it must hold one of the numeric keys added in
    ' InitData.
    Select Case CType(CInt(cboMapMode.Value), clsEnums.eMapImageModus)
      Case clsEnums.eMapImageModus.WebTileServer
        ' Groups are walked in sorted order and each group's services in sorted order; the item
        ' value is the provider's Kennung, which CreateQuartierbogen later passes on as
        ' MapImageProviderGUID.
        For Each gruppe As KeyValuePair(Of String, String) In Maps.GruppenSortiert(Nothing)
          For Each Dienst As KeyValuePair(Of String, NORNERIO.Standard.WebTile.Provider.WebTileProvider) In Maps.DiensteSortiert(gruppe.Key, Nothing)
            cboMapType.AddItem(Dienst.Value.Kennung.ToString, Dienst.Key, "", Nothing)
          Next
        Next

      Case clsEnums.eMapImageModus.WMS
        ' SortedList orders the WMS groups by name, and its keys must be unique, so two groups
        ' with the same name throw an ArgumentException. The Groups list is 0-based.
        Dim SortedGroups As New SortedList()
        With WMSServices.Groups
          For i As Integer = 0 To .Count - 1
            ' The group name serves as both key and value, so the items below show and return the
            ' plain name.
            SortedGroups.Add(.Item(i), .Item(i))
          Next
        End With
        For i As Integer = 0 To SortedGroups.Count - 1
          cboMapType.AddItem(SortedGroups.Values(i).ToString, SortedGroups.Values(i).ToString, "", Nothing)
        Next
    End Select
    ' Selects the first entry so that the rebuilt list always has a value; InitData then overrides
    ' it with the saved map type.
    cboMapType.SetFirstValue()
  End Sub

  Private Sub CreateQuartierbogen()
    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return

    Dim Document As New clsQuartierbogenPDF()
    With Document
      .Application = Application
      .GUID_Ort = GUID_Ort
      .MapModus = CType(CInt(cboMapMode.Value), clsEnums.eMapImageModus)
      ' Both map sources are cleared first and filled below according to the map mode.
      .MapImageProviderGUID = ""
      .MapImageWMSServiceGroupUser = ""
      ' A non-numeric buffer leaves the document's own Puffer value untouched.
      If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBuffer.Value) Then .Puffer = CInt(cboBuffer.Value)
      .UsePuffer = chkUsePuffer.Checked
      .UseMassstabsleiste = chkUseMassstabsleiste.Checked

      .IsPrintArten = chkPrintArten.Checked
      .IsPrintBemerkungen = chkPrintBemerkungen.Checked
      .IsPrintDokumentation = chkPrintDokumentation.Checked
      .IsPrintImages = chkPrintImages.Checked
      .IsPrintOnlyArtenImQuartier = chkPrintOnlyArtenImQuartier.Checked
      .QueryJahr = txtPrintJahresbereich.Value
      .ArtDisplayModus = CType(CInt(cboArtname.Value), clsEnums.eArtDisplayModus)
      .Sorted = cboSortierung.Value
    End With

    Select Case Document.MapModus
      Case clsEnums.eMapImageModus.WebTileServer
        Document.MapImageProviderGUID = cboMapType.Value.Trim()
      Case clsEnums.eMapImageModus.WMS
        ' The comparison is trimmed and case-insensitive, so " LUFTBILD " selects the predefined
        ' Luftbild group; any other name is passed on as a user-defined WMS group.
        Select Case cboMapType.Value.Trim.ToLower
          Case "Luftbild".ToLower
            Document.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
          Case "Topographische Karte".ToLower
            Document.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.TopographischeKarte
          Case Else
            Document.MapImageWMSServiceGroupUser = cboMapType.Value.Trim
        End Select
    End Select

    ' Nothing here means the PDF could not be created; the user gets a message and the dialog
    ' stays open so the options can be changed.
    Dim MemoryStream As Syncfusion.Pdf.PdfDocument = Document.GetPDFDocumentEx()
    If MemoryStream Is Nothing Then
      Cursor.Current = Cursors.Default
      Call clsTaskDialog.ZeigeMeldung(Nothing, "Zusammenfassung nicht erstellt", "Die Zusammenfassung konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
      Return
    End If

    ' The viewer is shown without blocking before the document is loaded into it, and the wait
    ' cursor is reset afterwards.
    Dim fShowPDF As New frmShowPDF(_App.Version.AppTitle)
    With fShowPDF
      .Text = "Quartierbogen"
      .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Print)
      .ShowIcon = True
      .ShowInTaskbar = False
      .Show()
      .LoadDocument(MemoryStream)
      Cursor.Current = Cursors.Default
    End With
    Cursor.Current = Cursors.Default

  End Sub

End Class
End Namespace
