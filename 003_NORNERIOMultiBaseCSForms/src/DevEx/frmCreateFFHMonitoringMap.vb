' Builds one PDF work map per place from a list of place GUIDs and writes the maps into a chosen
' folder. Callers fill the list through the GUID_Ort_ methods, while the Application setter, run
' from the constructor, loads the saved settings and fills the map-mode and map-type lists. The OK
' button stores the settings and runs CreateMaps, which fetches all place names in one query,
' renders each map through clsPDFMaps behind a cancellable progress display, and ends with a
' summary of saved files and failures. The map types offered depend on the mode: web tile services
' or custom WMS groups.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsWMSService
Imports NORNERIO.Standard.PDF.Engine
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Provider

Namespace DevEx
''' ----------------------------------------------------------------------------- 
''' 
''' <summary>
'''   Dialog zum Erstellen der Arbeitskarten für Monitoring-Vorhaben.
''' </summary>
''' ----------------------------------------------------------------------------- 
Public Class frmCreateFFHMonitoringMap
  Inherits NORNERIO.Standard.Controls.DevEx.frmBase


#Region " Declarations "

  ''' <summary>
  ''' Registry-Name dieses Dialogs
  ''' </summary>
  Private Const cRegistryName As String = "Forms.frmCreateFFHMonitoringMap"

  ''' <summary>
  ''' Set only through the Application property; InitData, the WMSServices getter and CreateMaps all
  ''' read it, so those need a non-null value.
  ''' </summary>
  Dim _App As clsApplication
  ''' <summary>
  ''' True while InitData fills the combos, so the mode-change handler does not refill the map types
  ''' while the saved mode is being applied.
  ''' </summary>
  Dim _IsLoading As Boolean = False

  ''' <summary>
  ''' Place GUIDs in standard format with no duplicates; the order of insertion is the order in
  ''' which maps are created.
  ''' </summary>
  Dim _GUIDs_Ort As New List(Of String)

  ''' <summary>
  ''' Loaded in InitData and read by RefreshMapTypes in web tile mode, so it must be set before the
  ''' first refresh.
  ''' </summary>
  Dim _MapView As clsWebTileDienste = Nothing
  ''' <summary>
  ''' Cache for the WMSServices property; stays Nothing until first read.
  ''' </summary>
  Dim _WMSServices As clsWMSServices = Nothing

#End Region


#Region " Properties "

  <System.ComponentModel.Browsable(False)>
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(Value As clsApplication)
      ' A null value is ignored, so the current application and the loaded settings stay as they
      ' were.
      If Value Is Nothing Then Exit Property

      _App = Value
      ' Every non-null assignment reloads all controls from the stored settings.
      InitData()
    End Set
  End Property

  ''' <summary>
  ''' Die WMS-Dienste, die in karten angezeigt werden
  ''' </summary>
  Private ReadOnly Property WMSServices As clsWMSServices
    Get

      ' Loaded once on first access and then reused; stays Nothing while no application is set.
      If _WMSServices Is Nothing AndAlso Not _App Is Nothing Then
        _WMSServices = _App.NetObjects.GetWMSServices(eLayerType.CustomWMS)
      End If

      Return _WMSServices
    End Get
  End Property


#End Region


#Region " Init "

  ''' <summary>
  ''' InitializeComponent must run before the Application assignment, because InitData writes into
  ''' the controls it creates.
  ''' </summary>
  Public Sub New(Application As clsApplication)

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    Me.Application = Application

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    _GUIDs_Ort.Clear()

  End Sub

#End Region


#Region " Public Functions "

  ''' <summary>
  ''' Normalising with FormatGUID_Std first means differently formatted forms of the same GUID count
  ''' as one entry; the title is refreshed only when the list actually changes.
  ''' </summary>
  Public Sub GUID_Ort_Add(GUID_Ort As String)

    GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)

    If _GUIDs_Ort.Contains(GUID_Ort) Then Exit Sub
    _GUIDs_Ort.Add(GUID_Ort)

    KopfAktualisieren()
  End Sub
  ''' <summary>
  ''' Uses the same normalisation as GUID_Ort_Add, so any formatting of a stored GUID removes it; an
  ''' unknown GUID leaves the list and title unchanged.
  ''' </summary>
  Public Sub GUID_Ort_Remove(GUID_Ort As String)

    GUID_Ort = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)

    If Not _GUIDs_Ort.Contains(GUID_Ort) Then Exit Sub
    _GUIDs_Ort.Remove(GUID_Ort)

    KopfAktualisieren()

  End Sub
  ''' <summary>
  ''' Always refreshes the title, even when the list was already empty.
  ''' </summary>
  Public Sub GUID_Ort_Clear()
    _GUIDs_Ort.Clear()

    KopfAktualisieren()
  End Sub

#End Region


#Region " Even Handler "


  ''' <summary>
  ''' Die Kartenart wurde geändert
  ''' </summary>
  Private Sub cboMapMode_ValueChanged(Sender As Object) Handles cboMapMode.ValueChanged

    ' During InitData the list is refreshed explicitly after the mode is set, so this guard keeps
    ' that from happening twice.
    If _IsLoading Then Exit Sub

    RefreshMapTypes()

  End Sub

#Region " File System "

  ''' <summary>
  ''' The control passes its dialog settings by reference; the handler turns them into a folder
  ''' browser that starts at the current path.
  ''' </summary>
  Private Sub txtDestinationPath_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Standard.Controls.DevEx.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtDestinationPath.FileDialog
    Cancel = False

    sFileName = txtDestinationPath.Value
    DialogType = Standard.Controls.DevEx.Eingabe.eDialogType.FolderBrowserDialog
    Title = "Ausgabeverzeichnis auswählen..."

  End Sub

#End Region


#Region " FormFooter "

  ''' <summary>
  ''' Speichern und Dialog schließen
  ''' </summary>
  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

    ' Dateneingaben speichern...
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", cboMapMode.Value)
    ' All six settings are stored before CreateMaps validates anything, so they persist even when
    ' map creation stops at a missing folder. The OK handler does not close the dialog itself.
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", cboMapType.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DestinationPath", txtDestinationPath.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapFooter", txtMapFooter.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapHeader", txtMapHeader.Value)
    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PageFooter", txtPageFooter.Value)

    ' Kartenerstellung anstoßen
    CreateMaps()

  End Sub
  ''' <summary>
  ''' Dialog schließen ohne zu Speichern
  ''' </summary>
  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

    ' Dialog schließen
    Me.Close()

  End Sub
  ''' <summary>
  ''' Opens the general FFH monitoring help topic.
  ''' </summary>
  Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick

    ' Hilfe anzeigen
    _App.System.ShowHelp(clsEnums.eHelpContext.FFH_Monitoring_Allgemein, "")

  End Sub

#End Region

#End Region


#Region "private Functions"

  Private Sub KopfAktualisieren()

    ' Singular wording only for exactly one place; zero places gives "Arbeitskarten für 0 Orte".
    Root.Text = If(_GUIDs_Ort.Count = 1, "Arbeitskarte für 1 Ort", "Arbeitskarten für " & _GUIDs_Ort.Count & " Orte")

  End Sub

  ''' <summary>
  ''' Die Daten initialisieren
  ''' </summary>
  Private Sub InitData()
    ' The getter returns _App, so nothing is loaded until an application is set.
    If Application Is Nothing Then Exit Sub

    _MapView = _App.NetObjects.GetWebTileDienste()


    ' Laden läuft...
    _IsLoading = True

    ' > Kartentyp
    cboMapMode.Clear()
    ' The combo values are the integer enum values, which RefreshMapTypes converts back with CInt.
    cboMapMode.AddItem(CInt(eMapImageModus.WebTileServer), "WebTile-Karten", "", Nothing)
    cboMapMode.AddItem(CInt(eMapImageModus.WMS), "WMS-Dienste", "", Nothing)

    ' Voreinstellung für die Kartenart
    cboMapMode.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapMode", eMapImageModus.WebTileServer)
    ' An empty stored value falls back to web tile mode, so RefreshMapTypes always has a valid
    ' mode to convert.
    If cboMapMode.Value = "" Then cboMapMode.Value = eMapImageModus.WebTileServer

    ' Kartenarten füllen
    RefreshMapTypes()

    ' Voreinstellung für die Kartenart
    cboMapType.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapType", "40ef6798-f8b3-4f50-a30f-6ddd98885795")

    ' Laden abgeschlossen
    _IsLoading = False


    ' > Ausgabeverzeichnis
    txtDestinationPath.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DestinationPath", "")


    ' > Fußzeile Karte
    txtMapFooter.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapFooter", "")

    ' > Kopfzeile Legende
    txtMapHeader.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MapHeader", "")

    ' > Fußzeile Seite
    txtPageFooter.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PageFooter", "")

  End Sub

  ''' <summary>
  ''' Die zur Verfügung stehenden Kartenarten aktualisieren
  ''' </summary>
  Private Sub RefreshMapTypes()

    ' > Kartentyp
    cboMapType.Clear()
    ' Which source fills the list is decided by the mode; any other mode value leaves the map-type
    ' list empty.
    Select Case CInt(cboMapMode.Value)
      Case eMapImageModus.WebTileServer
        ' Groups and the services within each group are added in their sorted order; the value is
        ' the service's Kennung and the visible text is the service name.
        For Each KatGruppe In _MapView.GruppenSortiert(Nothing)
          For Each Dienst In _MapView.DiensteSortiert(KatGruppe.Key, Nothing)
            cboMapType.AddItem(Dienst.Value.Kennung.ToString, Dienst.Key, "", Nothing)
          Next
        Next

      Case eMapImageModus.WMS
        ' The SortedList uses each group as both key and value, so the groups are shown in key
        ' order rather than in their original order.
        Dim List As New SortedList

        With WMSServices.Groups
          ' The groups list is indexed from 0.
          For i = 0 To .Count - 1
            List.Add(.Item(i), .Item(i))
          Next i
        End With

        For i = 0 To List.Count - 1
          ' Value and text are the same group name; CreateMaps later compares this value with the
          ' two built-in group names.
          cboMapType.AddItem(List.Values(i).ToString, List.Values(i).ToString, "", Nothing)
        Next
    End Select

    ' Runs after each refill so the map-type combo starts from the new list instead of a value
    ' from the previous mode.
    cboMapType.SetFirstValue()

  End Sub

  Private Sub CreateMaps()

    Dim Document As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
    Dim Maps As clsPDFMaps
    Dim ProgressInfo As IProgressTask

    ' Counters sort each place into one outcome: saved, save failed, no tiles, or no geometry.
    Dim GUID_Ort As String = ""
    Dim Ortsbezeichnung As String = ""
    Dim ZielPath As String = ""
    Dim CountSaved As Integer = 0
    Dim CountSavedError As Integer = 0
    Dim CountErrorNoTiles As Integer = 0
    Dim CountErrorNoGeometry As Integer = 0

    ' Info: Es gibt schon nen Test in nem anderen Menü dafür.
    If _GUIDs_Ort.Count = 0 Then Exit Sub

    ' Test: Zielordner
    ZielPath = txtDestinationPath.Value
    ' Trimmed first, so a path made only of spaces counts as missing.
    ZielPath = ZielPath.Trim
    If ZielPath = "" Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Kein Zielordner ausgewählt", "Bitte wählen Sie einen Zielordner für die Arbeitskarten aus.", _
                                  _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      txtDestinationPath.FocusEditor()
      Return
    End If

    ' Only an existing folder is accepted; the dialog does not create one.
    If Not IO.Directory.Exists(ZielPath) Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Zielordner nicht gefunden", "Der Zielordner ist nicht vorhanden:" & vbCrLf & vbCrLf & ZielPath & vbCrLf & vbCrLf & _
                                  "Bitte wählen Sie einen anderen Ordner aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      txtDestinationPath.FocusEditor()
      Return
    End If

    ' Ensures that joining the path with the file name gives a proper path, for example
    ' "C:\Karten" plus "Wald" becomes "C:\Karten\Wald.pdf".
    If Not ZielPath.EndsWith("\") Then ZielPath = ZielPath & "\"

    ' Fortschritt aufbereiten
    ProgressInfo = ProgressService.Start(New clsProgressInfo With {.MinValue = 0, .MaxValue = _GUIDs_Ort.Count, .Value = 0, _
             .Increment = 1, .InfoText = "Arbeitskarten werden erstellt... Bitte warten...", .AllowCancel = True, _
             .FooterText = "", .IsShowFooterText = True, _
             .CancelFrage = "Möchten Sie die Kartenerstellung wirklich abbrechen?"})


    ' Erstellung initialisieren
    Maps = New clsPDFMaps(Application)
    With Maps
      ' Einstellungen...
      .MapModus = cboMapMode.Value
      ' Both the provider GUID and the user WMS group are cleared first, so only the one matching
      ' the selected mode is filled below.
      .MapImageProviderGUID = ""
      .MapImageWMSServiceGroupUser = ""
      .Puffer = 0
      .UsePuffer = False
      .UseDruckbereich = False

      ' ... für Monitoring_UG

      ' Nutzung externer Daten...
      .Monitoring_UG_Text_Map_Header = txtMapHeader.Value
      .Monitoring_UG_Text_Map_Footer = txtMapFooter.Value
      .Monitoring_UG_Text_Page_Footer = txtPageFooter.Value

      ' Je nach Art verschiedene Einstellungen...
      Select Case .MapModus
        Case eMapImageModus.WebTileServer
          .MapImageProviderGUID = cboMapType.Value.Trim
        Case eMapImageModus.WMS
          ' Matching ignores case: "Luftbild" and "Topographische Karte" map to the built-in
          ' groups, and any other group name is passed on as a user group.
          Select Case cboMapType.Value.Trim.ToLower
            Case "Luftbild".ToLower : .MapImageWMSServiceGroup = eMapImageWMSServiceGroup.Luftbild
            Case "Topographische Karte".ToLower : .MapImageWMSServiceGroup = eMapImageWMSServiceGroup.TopographischeKarte
            Case Else : .MapImageWMSServiceGroupUser = cboMapType.Value.Trim
          End Select
      End Select

    End With

    ' Ortsbezeichnung ermitteln
    Dim GuidOrtTExt As String
    ' Keys compare case-insensitively and are normalised like _GUIDs_Ort, so the lookups in the
    ' loop below match.
    Dim DictOrtsBez As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Dim StringBuilder As New System.Text.StringBuilder
    Dim sValue As String

    ' Ortsbezeichnungen ermitteln...
    For Each GuidOrtTExt In _GUIDs_Ort
      If StringBuilder.Length > 0 Then StringBuilder.Append(",")
      ' Builds one comma-separated list of every place GUID, so all names come from a single query
      ' instead of one query per place.
      StringBuilder.Append(clsGlobalFunctions.FormatGUID(GuidOrtTExt, _App.Database.OLEDBConnection, ",", True))
    Next

    If StringBuilder.Length > 0 Then
      Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _
                                "SELECT GUID_Ort, Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort IN (" & StringBuilder.ToString & ")", _
                                _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
      If Not ds Is Nothing AndAlso Not ds.Tables(0) Is Nothing Then
        Dim r As DataRow
        For Each r In ds.Tables(0).Rows
          sValue = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(r("GUID_Ort"), "").ToString)
          ' Rows with an empty GUID are skipped, and if a GUID appears twice, the first name read
          ' wins.
          If sValue.Trim <> "" AndAlso Not DictOrtsBez.ContainsKey(sValue) Then
            DictOrtsBez.Add(sValue, clsGlobalFunctions.NZ(r("Ortsbezeichnung"), "").ToString)
          End If
        Next r
      End If
    End If

    ' For each place: check for cancel, show progress, render the document, then save it or record
    ' why there is none.
    For Each GUID_Ort In _GUIDs_Ort


      ' Fortschrittanzeige
      System.Windows.Forms.Application.DoEvents()
      ' Cancellation is checked only at the start of each place, so the current map is finished
      ' first; files already written stay in place and no summary is shown.
      If ProgressInfo.IsCancelRequested Then

        ' Ende.
        If ProgressInfo Is Nothing Then
        Else
          ProgressInfo.Finish()
        End If
        ProgressInfo = Nothing

        Return
      End If


      ' > Protokollierender Fußzeilen-Text
      If Not DictOrtsBez.TryGetValue(GUID_Ort, Ortsbezeichnung) Then Ortsbezeichnung = ""
      ' Slashes become hyphens, for example "Wald/Nord" becomes "Wald-Nord", before the name is
      ' used for the progress text and the file name.
      Ortsbezeichnung = Ortsbezeichnung.Replace("/", "-")

      ' Fortschritt ohne GUID: Nur noch ggf. die Ortsbezeichnung:
      sValue = Ortsbezeichnung
      If sValue.Length > 24 Then
        ' A long name is shortened for the progress footer to its first 12 and last 9 characters
        ' around "...", for example a 30-character name becomes at most 24 characters.
        sValue = sValue.Substring(0, 12).Trim & "..." & sValue.Substring(sValue.Length - 9, 9).Trim
      End If

      ProgressInfo.FooterText = sValue & ": Karte wird erstellt"
      ProgressInfo.Refresh()


      ' PDF-Dokument erzeugen
      Document = Maps.GetDocument_Monitoring_UG(GUID_Ort)


      ' Muss ausgegeben werden
      If Not Document Is Nothing Then
        ' A document is present, so the next step is writing the PDF file.
        ProgressInfo.FooterText = sValue & ": PDF-Datei wird erzeugt"
        ProgressInfo.Refresh()

        Try

          ' PDF ausgeben
          Try
            ' The cleaned name is cut to 120 characters; if nothing is left, the GUID becomes the
            ' file name, so places without a name still get a file.
            Dim FileName As String = clsGlobalFunctions.GetValidFileName(Ortsbezeichnung.Trim)
            If FileName.Length > 120 Then FileName = FileName.Substring(0, 120).Trim
            If FileName = "" Then FileName = GUID_Ort
            Document.PDFDocument.Save(ZielPath & FileName & ".pdf")
            CountSaved = CountSaved + 1

          Catch ex As IO.IOException
            ' IO and access errors only add to the failure count; other exceptions leave the loop,
            ' after the Finally block has closed the document.
            CountSavedError = CountSavedError + 1

          Catch ex As UnauthorizedAccessException
            CountSavedError = CountSavedError + 1

          End Try

        Finally
          ' PDF immer schließen
          Document.PDFDocumentIntern.Close(True)
        End Try

      ElseIf Maps.FehlendeKacheln > 0 Then

        ' Keine Karten wegen fehlender Kacheln (= Hintergrundkarte nicht erreichbar)
        CountErrorNoTiles = CountErrorNoTiles + 1

      ElseIf Maps.Hinderungsgrund <> "" Then

        ' Keine Geomtrie...
        CountErrorNoGeometry = CountErrorNoGeometry + 1

      End If

      ' Fortschrittanzeige
      If ProgressInfo Is Nothing Then
      Else
        ' One step per place, whatever the outcome, so the bar reaches MaxValue after the last
        ' place.
        ProgressInfo.PerformStep()
      End If

      ' Fortschrittanzeige
      System.Windows.Forms.Application.DoEvents()

    Next ' Ende der äußeren Schleife...

    ' Ende.
    If ProgressInfo Is Nothing Then
    Else
      ' Reached only when the loop was not cancelled.
      ProgressInfo.Finish()
    End If
    ProgressInfo = Nothing


    ' Meldung anzeigen, wenn was nicht hingehauen hat...
    Dim strMessage As String = ""
    
    If CountSavedError > 0 Then
      ' Each failure type adds its own block of text, starting with a blank line, after the main
      ' sentence.
      strMessage = vbCrLf & vbCrLf
      If CountSavedError = 1 Then
        strMessage = strMessage & "1 Datei konnte nicht geschrieben werden."
      Else
          strMessage = strMessage & CountSavedError & " Dateien konnten nicht geschrieben werden."
      End If
      strMessage = strMessage & vbCrLf & "Möglicherweise sind sie noch in einem anderen Programm geöffnet."
    End If

    ' Without a document, missing tiles are checked before the other reason, so a place that has
    ' both counts only here; a place with neither reason is counted nowhere.
    If CountErrorNoTiles > 0 Then
      strMessage = strMessage & vbCrLf & vbCrLf
      If CountErrorNoTiles = 1 Then
        strMessage = strMessage & "Für 1 Gebiet konnte keine Karte erstellt werden: Der Kartendienst hat Kacheln des Hintergrunds nicht geliefert."
      Else
        strMessage = strMessage & "Für " & CountErrorNoTiles & " Gebiete konnte keine Karte erstellt werden: Der Kartendienst hat Kacheln des Hintergrunds nicht geliefert."
      End If
        strMessage = strMessage & vbCrLf & "Bitte versuchen Sie es in einigen Minuten erneut oder wählen Sie einen anderen Kartenhintergrund."
    End If

    If CountErrorNoGeometry > 0 Then
      strMessage = strMessage & vbCrLf & vbCrLf
      If CountErrorNoGeometry = 1 Then
        strMessage = strMessage & "Für 1 Gebiet konnte keine Karte erstellt werden, weil es keine Geometrie enthält."
      Else
        strMessage = strMessage & "Für " & CountErrorNoGeometry & " Gebiete konnte keine Karte erstellt werden, weil sie keine Geometrie enthalten."
      End If
    End If

    ' Any failure turns the icon into a warning even when maps were saved; with zero saved maps
    ' the icon is always a warning.
    Dim IsError As Boolean = (CountSavedError > 0 OrElse CountErrorNoTiles > 0 OrElse CountErrorNoGeometry > 0)
    Select Case CountSaved
      Case 0
          ' Keine Karte erstellt
          clsTaskDialog.ZeigeMeldung(Nothing, "Keine Arbeitskarten erstellt", "Es wurden keine Arbeitskarten erstellt." & strMessage, _
                                  _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Case 1
          ' 1 Karte
          clsTaskDialog.ZeigeMeldung(Nothing, "Arbeitskarte erstellt", "Es wurde 1 Arbeitskarte erstellt." & strMessage, _
                                  _App.Version.AppTitle, MessageBoxButtons.OK, If(IsError, MessageBoxIcon.Warning, MessageBoxIcon.Information), MessageBoxDefaultButton.Button1)
      Case Else
          ' Mehr als 1 Karte
          clsTaskDialog.ZeigeMeldung(Nothing, "Arbeitskarten erstellt", "Es wurden " & CountSaved & " Arbeitskarten erstellt." & strMessage, _
                                  _App.Version.AppTitle, MessageBoxButtons.OK, If(IsError, MessageBoxIcon.Warning, MessageBoxIcon.Information), MessageBoxDefaultButton.Button1)

    End Select

  End Sub


#End Region


End Class
End Namespace
