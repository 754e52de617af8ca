' A settings dialog for a beaver-territory map of one location, whose result is a PDF map shown in
' a viewer window. Assigning the application object fills every control from per-form registry
' settings. Switching the map mode rebuilds the list of background map types. Clicking OK first
' writes every control's value back under the same registry keys and then builds the PDF from the
' current control values. If the PDF comes back empty, the dialog shows the reason; otherwise it
' opens one cached viewer, which is replaced on the next run and disposed together with the form.
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Namespace DevEx
Public Class frmCreateBiberrevierkarte
  Inherits Standard.Controls.DevEx.frmBase

  ''' <summary>
  ''' Application context; it provides database access, registry settings, network services and the
  ''' application title.
  ''' </summary>
  Private _App As clsApplication

  ''' <summary>
  ''' Only the most recently opened PDF viewer is kept here, so it can be disposed before a new one
  ''' is created and again when this form is disposed.
  ''' </summary>
  Private _frmShowPDF As Standard.Components.Forms.DevEx.frmShowPDF = Nothing

  ''' <summary>
  ''' Section name under which all of this dialog's settings are stored and read back, so the keys
  ''' in InitData and the OK handler must match.
  ''' </summary>
  Private Const cRegistryName As String = "Forms.frmCreateBiberrevierkarte"

  ''' <summary>
  ''' True while InitData fills the controls, so the map-mode change handler does not rebuild the
  ''' map-type list in the middle of loading.
  ''' </summary>
  Private _IsLoading As Boolean = False

  ''' <summary>
  ''' Lazily created caches for the tile and WMS service lists; see Maps and WMSServices.
  ''' </summary>
  Private _MapView As GIS.clsWebTileDienste = Nothing
  Private _WMSServices As GIS.clsWMSServices = Nothing

  ''' <summary>
  ''' Key of the location the map is for; set by the caller before the form is shown. An empty key
  ''' leaves the default title and makes OK save settings without creating a map.
  ''' </summary>
  Public Property GUID_Ort As String = ""

#Region " Datenzugriff "

  <Browsable(False)>
  Property Application As clsApplication
    Get
      Return _App
    End Get
    Set
      ' A Nothing value is ignored entirely: the previous context stays and the controls are not
      ' reloaded.
      If Value Is Nothing Then
        Return
      Else
        _App = Value
      End If
      ' Runs again on every non-Nothing assignment, so reassigning the context reloads all
      ' controls from the registry.
      InitData()
    End Set
  End Property

  Private ReadOnly Property Maps As GIS.clsWebTileDienste
    Get
      ' Created on first use and reused afterwards; the context must already be set at that point.
      If _MapView Is Nothing Then _MapView = _App.NetObjects.GetWebTileDienste()

      Return _MapView
    End Get
  End Property

  Private ReadOnly Property WMSServices As GIS.clsWMSServices
    Get
      ' Fetched once, and only vector-layer WMS services are requested; stays Nothing while no
      ' context is set.
      If _WMSServices Is Nothing AndAlso _App IsNot Nothing Then _WMSServices = _App.NetObjects.GetWMSServices(GIS.clsWMSService.eLayerType.Vector)

      Return _WMSServices
    End Get
  End Property

  Private ReadOnly Property HatDatum As Boolean
    Get
      ' Date values cannot be null, so comparing with Nothing tests against the default date; an
      ' empty editor or a default date both count as no date entered.
      Return txtDatumHistory.EditValue IsNot Nothing AndAlso txtDatumHistory.DateTime <> Nothing
    End Get
  End Property

#End Region ' Datenzugriff

#Region " Initialisierungen und Laden "

  Sub New(ByVal Application As clsApplication)

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.Application = Application

  End Sub

  Protected Overrides Sub OnShown(e As EventArgs)
    MyBase.OnShown(e)

    Dim ortName As String = ""

    ' The location name is looked up only when a context and a non-empty location key exist; a
    ' database null becomes an empty string via NZ.
    If Application IsNot Nothing AndAlso Not GUID_Empty(GUID_Ort) Then
      ' The key is formatted against the current database connection before it is used in the
      ' lookup criterion.
      ortName = CStr(NZ(Application.Database.DLookup("Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)), "")).Trim
    End If

    ' An empty name, e.g. for an unknown key, falls back to the generic settings title.
    Me.Root.Text = If(ortName = "", "Einstellungen der Biberrevierkarte", "Biberrevier: " & ortName)

  End Sub

#End Region ' Initialisierungen und Laden

#Region " Datenanzeige "

#End Region ' Datenanzeige

#Region " Ereignisbehandlung "

  Private Sub cboMapMode_ValueChanged(ByVal Sender As Object) Handles cboMapMode.ValueChanged
    ' During InitData the list is refreshed explicitly once the mode is set, so a refresh
    ' triggered here would only repeat that work.
    If _IsLoading Then Exit Sub
    RefreshMapTypes()
  End Sub

  ''' <summary>
  ''' Not guarded by _IsLoading, so loading the stored date type also sets the date editor's
  ''' read-only state; values other than 1 and 2 leave it unchanged.
  ''' </summary>
  Private Sub cboDatumTyp_ValueChanged(Sender As Object) Handles cboDatumTyp.ValueChanged

    Select Case cboDatumTyp.Value

      Case 1 ' aktuell
        txtDatumHistory.Properties.ReadOnly = True

      Case 2 ' historisch
        txtDatumHistory.Properties.ReadOnly = False

    End Select

  End Sub

  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    ' Settings are saved before the map is built, so they persist even if creation fails later or
    ' is aborted for a missing date.
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", cboMapMode.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", cboMapType.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PaperSize", cboPaperSize.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PaperOrientation", cboPaperOrientation.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumType", cboDatumTyp.Value)
    ' Saved as day.month.year text, or as an empty string without a date; InitData restores it
    ' only if the text parses as a date.
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumHistory", If(Me.HatDatum, txtDatumHistory.DateTime.ToString("dd.MM.yyyy"), ""))

    ' Check boxes are stored as "1" or "0", which InitData turns back into True or False via
    ' CBool.
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintReviergrenze", CStr(IIf(Me.chkPrintReviergrenze.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberdaemmeLinien", CStr(IIf(Me.chkPrintBiberdaemmeLinien.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberdaemmePunkte", CStr(IIf(Me.chkPrintBiberdaemmePunkte.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberbau", CStr(IIf(Me.chkPrintBiberbau.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintGefaehrungen", CStr(IIf(Me.chkPrintGefaehrungen.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintKonflikte", CStr(IIf(Me.chkPrintKonflikte.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintMassnahmen", CStr(IIf(Me.chkPrintMassnahmen.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOtherElements", CStr(IIf(Me.chkPrintOtherElements.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOtherData", CStr(IIf(Me.chkPrintOtherData.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseDruckbereich", CStr(IIf(Me.chkUseDruckbereich.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UsePuffer", CStr(IIf(Me.chkUsePuffer.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMassstabsleiste", CStr(IIf(Me.chkUseMassstabsleiste.Checked, "1", "0")))
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", cboBuffer.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseSimpleLegend", CStr(IIf(Me.chkUseSimpleLegend.Checked, "1", "0")))

    ' The dialog stays open after OK, so the map can be rebuilt with changed settings.
    CreateBiberrevierkarte()
  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    Me.Close()
  End Sub

#End Region ' Ereignisbehandlung

#Region " Tabellendaten anzeigen "

  Private Sub InitData()
    If Application Is Nothing Then Exit Sub

    ' Prevents choosing a future date for the historical map.
    Me.txtDatumHistory.Properties.MaxValue = Now.Date

    _IsLoading = True

    Me.cboMapMode.Clear()
    Me.cboMapMode.AddItem(CInt(clsEnums.eMapImageModus.WebTileServer), "WebTile-Karten", "", Nothing)
    Me.cboMapMode.AddItem(CInt(clsEnums.eMapImageModus.WMS), "WMS-Dienste", "", Nothing)
    ' The mode must be set before RefreshMapTypes, because the map-type list is built from the
    ' current mode.
    Me.cboMapMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", CStr(CInt(clsEnums.eMapImageModus.WebTileServer)))

    Me.RefreshMapTypes()
    ' The stored map type is applied after the list is rebuilt, overriding the first entry that
    ' RefreshMapTypes selects; the default is a fixed key used when nothing is stored.
    Me.cboMapType.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")

    Me.cboDatumTyp.Clear()
    Me.cboDatumTyp.AddItem(1, "aktive Biberrevierkarte (Ortsstatus [aktiv] oder [verdacht])", "", Nothing)
    Me.cboDatumTyp.AddItem(2, "zeitbezogene Biberrevierkarte (Karte zu einem bestimmten Zeitpunkt)", "", Nothing)
    Me.cboDatumTyp.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumType", 1)

    Me.cboPaperSize.Clear()
    Me.cboPaperSize.AddItem(1, "A4", "", Nothing)
    Me.cboPaperSize.AddItem(2, "A3", "", Nothing)
    Me.cboPaperSize.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PaperSize", 1)

    Me.cboPaperOrientation.Clear()
    ' The item values 2, 1 and 0 are what is stored and passed on as the paper orientation, so
    ' they must not be renumbered; 1 (landscape) is the default.
    Me.cboPaperOrientation.AddItem(2, "Automatisch", "", Nothing)
    Me.cboPaperOrientation.AddItem(1, "Querformat", "", Nothing)
    Me.cboPaperOrientation.AddItem(0, "Hochformat", "", Nothing)
    Me.cboPaperOrientation.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PaperOrientation", 1)

    Me.cboBuffer.Clear()
    ' Buffer values are strings, so the stored text can be matched directly and converted to a
    ' number only when the map is built.
    Me.cboBuffer.AddItem("100", "100", "", Nothing)
    Me.cboBuffer.AddItem("250", "250", "", Nothing)
    Me.cboBuffer.AddItem("500", "500", "", Nothing)
    Me.cboBuffer.AddItem("1000", "1000", "", Nothing)

    ' An invalid or empty stored date leaves the editor at its designer value.
    If IsDate(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumHistory", "")) Then txtDatumHistory.EditValue = CDate(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DatumHistory", ""))

    Me.chkPrintReviergrenze.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintReviergrenze", "1"))
    Me.chkPrintBiberdaemmeLinien.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberdaemmeLinien", "1"))
    Me.chkPrintBiberdaemmePunkte.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberdaemmePunkte", "1"))
    Me.chkPrintBiberbau.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintBiberbau", "1"))
    Me.chkPrintGefaehrungen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintGefaehrungen", "0"))
    Me.chkPrintKonflikte.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintKonflikte", "0"))
    Me.chkPrintMassnahmen.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintMassnahmen", "0"))
    Me.chkPrintOtherElements.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOtherElements", "1"))
    Me.chkPrintOtherData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PrintOtherData", "0"))

    Me.chkUseDruckbereich.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseDruckbereich", "0"))
    Me.chkUsePuffer.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UsePuffer", "0"))
    ' A non-numeric stored buffer leaves the selection unchanged instead of applying it.
    If IsNumber(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", "500")) Then cboBuffer.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", "500")
    Me.chkUseMassstabsleiste.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseMassstabsleiste", "1"))

    Me.chkUseSimpleLegend.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseSimpleLegend", "0"))

    _IsLoading = False
  End Sub

  ''' <summary>
  ''' Rebuilds the map-type list for the selected mode and then selects its first entry.
  ''' </summary>
  Private Sub RefreshMapTypes()
    Me.cboMapType.Clear()

    Select Case CInt(cboMapMode.Value)

      Case clsEnums.eMapImageModus.WebTileServer ' Provider
        ' Tile services are listed group by group in sorted order; each entry stores the
        ' provider's identifier as its value and shows the service key as its text.
        For Each Gruppe As KeyValuePair(Of String, String) In Maps.GruppenSortiert(Nothing)
          For Each WebTile As KeyValuePair(Of String, Standard.WebTile.Provider.WebTileProvider) In Maps.DiensteSortiert(Gruppe.Key, Nothing)
            cboMapType.AddItem(WebTile.Value.Kennung.ToString, WebTile.Key, "", Nothing)
          Next
        Next

      Case clsEnums.eMapImageModus.WMS ' WMS-Dienste
        Dim listGroups As New SortedList

        ' Groups is indexed from 0. SortedList orders the names alphabetically and throws
        ' ArgumentException if a group name occurs twice.
        With WMSServices.Groups
          For i As Integer = 0 To .Count - 1
            listGroups.Add(.Item(i), .Item(i))
          Next
        End With

        For i As Integer = 0 To listGroups.Count - 1
          ' For WMS the group name itself is both value and text, so CreateBiberrevierkarte
          ' compares the selected value against group names.
          cboMapType.AddItem(listGroups.Values(i).ToString, listGroups.Values(i).ToString, "", Nothing)
        Next

    End Select

    ' Selecting the first entry guarantees a selection after every mode change, including a user
    ' switch outside of loading.
    cboMapType.SetFirstValue()

  End Sub

  ''' <summary>
  ''' Copies the control values onto a clsPDFMaps instance, requests the PDF for GUID_Ort and either
  ''' shows it or explains why it was not created.
  ''' </summary>
  Private Sub CreateBiberrevierkarte()
    Dim objPdf As PDF.SyncfusionPDF.PDFDocument
    Dim oPDFMaps As clsPDFMaps
    Dim MapMode As String = ""
    Dim Datum As Date? = Nothing

    ' Without a location key the method returns silently, with no message.
    If GUID_Empty(GUID_Ort) Then Exit Sub

    oPDFMaps = New clsPDFMaps(Application)
    With oPDFMaps
      .MapModus = cboMapMode.Value
      ' Provider key, user group and buffer are reset first, so only the branch chosen below sets
      ' them and the buffer stays 0 unless a numeric value is selected.
      .MapImageProviderGUID = ""
      .MapImageWMSServiceGroupUser = ""
      .Puffer = 0
    End With

    ' Kartenmodus ermitteln
    MapMode = CStr(cboMapMode.Value).Trim
    ' An empty map mode ends the method silently.
    If MapMode = "" Then Exit Sub
    Select Case oPDFMaps.MapModus

      Case clsEnums.eMapImageModus.WebTileServer
        oPDFMaps.MapImageProviderGUID = CStr(cboMapType.Value).Trim

      Case clsEnums.eMapImageModus.WMS
        ' The comparison is trimmed and case-insensitive: " luftbild " maps to the built-in
        ' aerial-photo group, while any other name is passed on as a user group.
        Select Case cboMapType.Value.Trim.ToLower
          Case "Luftbild".ToLower
            oPDFMaps.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.Luftbild
          Case "Topographische Karte".ToLower
            oPDFMaps.MapImageWMSServiceGroup = clsEnums.eMapImageWMSServiceGroup.TopographischeKarte
          Case Else
            oPDFMaps.MapImageWMSServiceGroupUser = CStr(cboMapType.Value).Trim
        End Select

    End Select

    ' Datum ermitteln
    Select Case cboDatumTyp.Value

      Case 1 ' aktuell
        ' No date means the map shows the current state.
        Datum = Nothing

      Case 2 ' historisch
        ' A historical map without a date is refused with an error message before any PDF work is
        ' done.
        If Not Me.HatDatum Then
          _App.ShowMsgBox_Error("Kein Datum angegeben", "Es wurde kein Datum für die zeitbezogene Biberrevierkarte angegeben.")
          Exit Sub
        End If
        ' Only the date part is passed on, dropping any time of day.
        Datum = txtDatumHistory.DateTime.Date

    End Select

    With oPDFMaps ' Format, Papierausrichtung und Elemente
      .PaperSize = cboPaperSize.Value
      .PaperOrientation = cboPaperOrientation.Value

      .Biberrevierkarte_DrawReviergrenze = chkPrintReviergrenze.Checked
      .Biberrevierkarte_DrawBiberdaemme_Linien = chkPrintBiberdaemmeLinien.Checked
      .Biberrevierkarte_DrawBiberdaemme_Punkte = chkPrintBiberdaemmePunkte.Checked
      .Biberrevierkarte_DrawBiberbau = chkPrintBiberbau.Checked
      .Biberrevierkarte_DrawOtherElements = chkPrintOtherElements.Checked

      .Biberrevierkarte_DrawMassnahmen = chkPrintMassnahmen.Checked
      .Biberrevierkarte_DrawKonflikte = chkPrintKonflikte.Checked
      .Biberrevierkarte_DrawGefaehrdungen = chkPrintGefaehrungen.Checked
      .Biberrevierkarte_DrawItemsOtherReviere = chkPrintOtherData.Checked

      .Biberrevierkarte_DrawSimpleBiberbau = chkUseSimpleLegend.Checked

      .UseDruckbereich = chkUseDruckbereich.Checked
      .UsePuffer = chkUsePuffer.Checked
      ' A non-numeric selection keeps the buffer at 0 as set above.
      If IsNumber(cboBuffer.Value) Then .Puffer = CInt(cboBuffer.Value)
      .UseMassstabsleiste = chkUseMassstabsleiste.Checked

      ' The combo values 1 and 2 are converted directly to the date-type enumeration, so they must
      ' match its members.
      .Biberrevierkarte_DatumType = CType(cboDatumTyp.Value, clsPDFMaps.eBiberrevierkarte_DatumType)
      .Biberrevierkarte_Datum = Datum
    End With

    ' Returns Nothing on failure; the Hinderungsgrund and FehlendeKacheln values tell why.
    objPdf = oPDFMaps.GetDocument_Biberrevierkarte(GUID_Ort)

    If objPdf Is Nothing Then
      ' Pending window messages are processed before a dialog is shown.
      System.Windows.Forms.Application.DoEvents()
      ' The explicit reason takes precedence, then missing tiles, then a generic message.
      If oPDFMaps.Hinderungsgrund <> "" Then
        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Karte nicht erstellt", oPDFMaps.Hinderungsgrund, Me.Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
      ElseIf oPDFMaps.FehlendeKacheln > 0 Then
        ' The count chooses the wording: 1 gives "1 Kachel", 3 gives "3 Kacheln".
        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Karte nicht erstellt", "Die Karte konnte nicht erstellt werden: Der Kartendienst hat " & oPDFMaps.FehlendeKacheln & If(oPDFMaps.FehlendeKacheln = 1, " Kachel", " Kacheln") & " des Hintergrunds nicht geliefert." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Bitte versuchen Sie es in einigen Minuten erneut oder wählen Sie einen anderen Kartenhintergrund.", Me.Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
      Else
        Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Biberrevierkarte nicht erstellt", "Es konnte keine Biberrevierkarte erstellt werden.", Me.Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
      End If
    Else
      System.Windows.Forms.Application.DoEvents()
      ' The previous viewer is disposed so that at most one viewer per dialog exists.
      _frmShowPDF?.Dispose()
      _frmShowPDF = Nothing
      _frmShowPDF = New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
      With _frmShowPDF
        .Text = "Biberrevierkarte"
        .Icon = _App.NetObjects.RessourcenFiles.GetIcon(Standard.RessourcenFiles.eIcons16.Kartenansicht)
        .ShowIcon = True
        ' The viewer is shown as owned by this dialog before the document stream is loaded into
        ' it.
        .Show(Me)
        .LoadDocument(objPdf.PDFDocumentStream)
      End With
    End If

  End Sub

  ''' <summary>
  ''' When this form is disposed, the cached viewer is disposed with it, if one is open.
  ''' </summary>
  Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
    _frmShowPDF?.Dispose()
  End Sub

#End Region ' Tabellendaten anzeigen

End Class
End Namespace
