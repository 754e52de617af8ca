' Drives a wizard for map export: pick a map type, choose a matching XML map template from the
' template folder, adjust export and layer properties, and optionally save the template. Picking a
' map type rebuilds the template list, and selecting a template loads it into the shared
' ExportProperties object. That object feeds the export property grid, the preview image, the
' description and the layer list. Selecting a layer binds _SelectedLayerProperties to it, so its
' events update that list entry. Template problems are checked straight from the XML with XPath,
' and the registry keeps the last map type and the last template per type.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.DevEx
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars.Docking2010

Namespace DevEx
Public Class frmAssiExportMap
    ''' <summary>
    ''' Registry section under which the last map type and the last template path per map type are
    ''' stored and read back.
    ''' </summary>
    Const cRegistryName As String = "Assistents.frmAssiExportMap"
    ''' <summary>
    ''' Placeholder shown in the preview box when no image is loaded; LoadTemplateData swaps it for
    ''' an "unreachable" text when images could not be fetched online.
    ''' </summary>
    Const cKeineBilddaten As String = "Keine Bilddaten"

    'Buttons:
    Const cKnopfGeometriePaste As String = "GeometriePaste"
    ''' <summary>
    ''' The four button ids below are given to Kopfschaltflaechen.Anlegen in InitData and matched
    ''' again in the CustomButtonClick handlers, so each pair must stay identical.
    ''' </summary>
    Const cKnopfGeometrieDelete As String = "GeometrieDelete"
    Const cKnopfLayerAdd As String = "LayerAdd"
    Const cKnopfLayerRemove As String = "LayerRemove"


    ''' <summary>
    ''' Application context that supplies registry, icons, template folder and help; most members
    ''' exit early or return Nothing while it is missing.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' CreateMap exports a map and enforces the stricter checks in BeforeNext and Finish;
    ''' EditTemplate only edits and saves a template.
    ''' </summary>
    Public Enum eModus
        CreateMap = 1
        EditTemplate = 2
    End Enum
    Private _ExportProperties As clsExportMapProperties
    ''' <summary>
    ''' Map type whose templates are currently listed; RefreshTemplatesList compares against it to
    ''' skip rebuilding. It starts at the enum's zero value.
    ''' </summary>
    Private _TemplatesMapType As clsEnums.eMapType
    Private _Modus As eModus
    ''' <summary>
    ''' Setting the mode immediately rewrites the window title and page descriptions.
    ''' </summary>
    Public Property Modus() As eModus
        Get
            Return _Modus
        End Get
        Set(ByVal value As eModus)
            _Modus = value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' When False in CreateMap mode, Finish demands a filter condition on every visible layer.
    ''' </summary>
    Public Property IsForBeobachtungen As Boolean = True
    Private _Init_XMLFile As String = ""
    ''' <summary>
    ''' Setting an existing template path loads it and jumps straight to the export page with Back
    ''' disabled; any other value starts the wizard at the map type page.
    ''' </summary>
    Public Property Init_XMLTemplateFile() As String
        Get
            Return _Init_XMLFile
        End Get
        Set(ByVal value As String)
            _Init_XMLFile = value
            If IO.File.Exists(Init_XMLTemplateFile) Then
                LoadTemplateData(Init_XMLTemplateFile)
                'Vorlage vorhanden:
                PageExport.AllowBack = False
                WizardControl.SeiteZeigen(PageExport)
            Else
                'Normale Initialisierung:
                PageExport.AllowBack = True
                WizardControl.SeiteZeigen(PageMapType)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Created lazily on first read so there is always an object to load into, but only once _App
    ''' is set; without it the getter returns Nothing.
    ''' </summary>
    Public Property ExportProperties() As clsExportMapProperties
        Get
            If _App Is Nothing Then
                ExportProperties = Nothing
            Else
                If _ExportProperties Is Nothing Then
                    _ExportProperties = New clsExportMapProperties(_App)
                End If
                ExportProperties = _ExportProperties
            End If
        End Get
        Set(ByVal value As clsExportMapProperties)
            _ExportProperties = value
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents so that each reassignment in RefreshSelectedLayerData moves the caption
    ''' and visibility handlers to the newly selected layer.
    ''' </summary>
    Private WithEvents _SelectedLayerProperties As clsExportMapLayerProperties = Nothing

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()
        InitializeComponent()
        _App = Application
        'Arbeitsbereich initialisieren
        InitData()
    End Sub
    ''' <summary>
    ''' Restores the last map type from the registry by checking its option; that raises
    ''' CheckedChanged, which lists the templates. Unknown or missing values fall back to
    ''' Fundpunktkarte.
    ''' </summary>
    Public Sub InitData()
        'User specific settings
        Select Case CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastMapType", CStr(clsEnums.eMapType.Fundpunktkarte)), clsEnums.eMapType)
            Case clsEnums.eMapType.Fundpunktkarte
                optMapType_Fundpunktkarte.Checked = True
            Case clsEnums.eMapType.AnzahlKarteArten
                optMapType_AnzahlKarteArten.Checked = True
            Case clsEnums.eMapType.AnzahlKarteBeobachtungen
                optMapType_AnzahlKarteBeobachtungen.Checked = True
            Case clsEnums.eMapType.ZeitraumkarteDiagramme
                optMapType_ZeitraumkarteDiagramme.Checked = True
            Case clsEnums.eMapType.ZeitraumkarteIcons
                optMapType_ZeitraumkarteIcons.Checked = True
            Case clsEnums.eMapType.Nachweissicherheit
                optMapType_Nachweissicherheit.Checked = True
            Case Else
                optMapType_Fundpunktkarte.Checked = True
        End Select

        'Buttons in Titel
        Kopfschaltflaechen.Anlegen(grpLayer, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Toolset16), "Einen weiteren Layer zur Kartenvorlage hinzufügen", cKnopfLayerAdd)
        ' Header buttons: add/remove on the layer group, paste/delete geometry on the export
        ' group; clicks are routed by their id strings.
        Kopfschaltflaechen.Anlegen(grpLayer, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Independent_16), "Den ausgewählten Layer aus der Kartenvorlage entfernen", cKnopfLayerRemove)

        Kopfschaltflaechen.Anlegen(grpExport, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.FileMgr_16), "Geometrie für den Zeichnungsbereich (WKT) aus Zwischenablage einfügen", cKnopfGeometriePaste)
        Kopfschaltflaechen.Anlegen(grpExport, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.FilePrint_16), "Geometrie für den Zeichnungsbereich entfernen", cKnopfGeometrieDelete)

        'Design
        RefreshDesign()
    End Sub
    ''' <summary>
    ''' Sets page titles and the mode-dependent descriptions; called from the Modus setter and from
    ''' InitData, so the texts follow the current mode.
    ''' </summary>
    Private Sub RefreshDesign()
        'Seitentexte neu setzen
        PageMapType.Text = "Kartentyp"
        PageTemplates.Text = "Kartenvorlage"
        PageExport.Text = "Exporteigenschaften"
        PageLayer.Text = "Layereigenschaften"
        PageSaveTemplate.Text = "Kartenvorlage speichern"

        Select Case Modus
            Case eModus.EditTemplate
                Me.Text = "Kartenvorlage bearbeiten"
                PageMapType.DescriptionText = "Wählen Sie den zu bearbeitenden Kartentyp aus."
                PageTemplates.DescriptionText = "Wählen Sie eine Kartenvorlage aus."
                PageExport.DescriptionText = "Legen Sie die Exporteigenschaften fest."
                PageLayer.DescriptionText = "Legen Sie die Layereigenschaften fest."
                PageSaveTemplate.DescriptionText = "Speichern Sie Ihre Einstellungen für eine spätere Verwendung."
            Case Else
                Me.Text = "Kartenexport"
                PageMapType.DescriptionText = "Wählen Sie den zu exportierenden Kartentyp aus."
                PageTemplates.DescriptionText = "Wählen Sie eine Kartenvorlage aus."
                PageExport.DescriptionText = "Legen Sie bei Bedarf abweichende Exporteigenschaften fest."
                PageLayer.DescriptionText = "Legen Sie bei Bedarf abweichende Layereigenschaften fest."
                PageSaveTemplate.DescriptionText = "Speichern Sie Ihre Einstellungen für eine spätere Verwendung."
        End Select


    End Sub
    ''' <summary>
    ''' Shows the selected layer in the layer grid. Unless ForceLoad is set it only acts while the
    ''' layer page is visible; BeforeNext passes True because the wizard still reports the export
    ''' page while moving to the layer page.
    ''' </summary>
    Private Sub RefreshSelectedLayerData(ForceLoad As Boolean)
        If Not ForceLoad And WizardControl.SelectedPage.Name <> PageLayer.Name Then
            Exit Sub
        End If
        ' Only a list entry whose Tag holds layer properties is accepted; anything else leaves the
        ' grid as it is.
        Dim sSelectedItem = TryCast(lstLayer.SelectedItem, ListItem)
        If sSelectedItem Is Nothing Then Exit Sub
        If sSelectedItem.Tag Is Nothing Then Exit Sub
        If TypeOf sSelectedItem.Tag IsNot clsExportMapLayerProperties Then Exit Sub

        ' Rebinding the WithEvents field here is what makes the caption and visibility handlers
        ' act on this layer.
        _SelectedLayerProperties = sSelectedItem.Tag

        'Hier darstellen
        Dim oHiddenAttributesListe = _SelectedLayerProperties.HiddenAttributesList(ExportProperties.Darstellung)
        Dim oHiddenAttributes(oHiddenAttributesListe.Count - 1) As String
        For iX = 0 To oHiddenAttributesListe.Count - 1
            oHiddenAttributes.SetValue(oHiddenAttributesListe(iX), iX)
        Next
        With PropertyGrid_Layer
            .SelectedObject = _SelectedLayerProperties
            .HiddenProperties = oHiddenAttributes
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Loads the template whose file path is stored in the selected list entry's Tag; missing
    ''' selection or a vanished file leaves the current data untouched.
    ''' </summary>
    Private Sub RefreshSelectedTemplateData()
        'Lstart die Eigeschaften der aktuell gewäuhlten Kartenvorlage laden
        Dim selectedItem = TryCast(lstTemplates.SelectedItem, ListItem)
        If selectedItem Is Nothing Then Exit Sub
        If selectedItem.Tag Is Nothing Then Exit Sub
        If Not File.Exists(selectedItem.Tag) Then Exit Sub

        LoadTemplateData(selectedItem.Tag)
    End Sub
    ''' <summary>
    ''' Central loading path: reads the XML into ExportProperties, then refreshes preview,
    ''' description, export grid and layer list in that order, all from the freshly loaded data.
    ''' </summary>
    Private Sub LoadTemplateData(sFile As String)
        If Not IO.File.Exists(sFile) Then Exit Sub
        'Eigenschaften der gewählten Karte laden:
        ExportProperties.LoadFromXML(sFile)
        'Layerliste neu füllen:
        With lstLayer
            .Items.Clear()
            ' RefreshLayerList sets Sorted back to False before refilling, so layers end up in
            ' their stored order.
            .Sorted = True
        End With

        'Vorschaubild setzen
        Dim BildpfadZumAnzeigen As String = ""
        ' The preview image takes priority; the base map image is used only if no existing preview
        ' file is found. Example: preview path set but file missing, base map present, so the base
        ' map is shown.
        If ExportProperties.Vorschaukarte_Path.Trim() <> "" Then
            If IO.File.Exists(ExportProperties.Vorschaukarte_Path.Trim()) Then
                BildpfadZumAnzeigen = ExportProperties.Vorschaukarte_Path
            End If
        End If
        If BildpfadZumAnzeigen = "" And ExportProperties.Grundkarte_Path.Trim() <> "" Then
            If IO.File.Exists(ExportProperties.Grundkarte_Path.Trim()) Then
                BildpfadZumAnzeigen = ExportProperties.Grundkarte_Path
            End If
        End If
        VorschaubildSetzen(BildpfadZumAnzeigen)
        ' With no image shown and unreachable online images reported, the empty box explains why
        ' and lists them in the tooltip; otherwise the default placeholder and no tooltip are
        ' used.
        If BildpfadZumAnzeigen = "" AndAlso ExportProperties.NichtErreichbareBilder.Count > 0 Then
            'Ein Bild wurde nicht online gefunden, das hier angezeigt werden sollte:
            picTemplate.Properties.NullText = "Vorlagenbild ist online nicht erreichbar"
            picTemplate.ToolTip = "Nicht erreichbar:" & vbNewLine & String.Join(vbNewLine, ExportProperties.NichtErreichbareBilder)
        Else
            picTemplate.Properties.NullText = cKeineBilddaten
            picTemplate.ToolTip = ""
        End If


        'Beschreibungstext:
        txtTemplate.Text = BeschreibungMitQuelle()

        'Exporteigenschaften:
        'Notw. Eigenschaften ausblenden:
        Dim oHiddenAttributesListe = ExportProperties.HiddenAttributesList()
        ' Same conversion as for layers: the hidden property names become a string array for the
        ' export grid.
        Dim oHiddenAttributes(oHiddenAttributesListe.Count - 1) As String
        For iX = 0 To oHiddenAttributesListe.Count - 1
            oHiddenAttributes.SetValue(oHiddenAttributesListe(iX), iX)
        Next
        With PropertyGrid_Export
            .SelectedObject = ExportProperties
            .HiddenProperties = oHiddenAttributes
            .Refresh()
        End With

        'Layer aktualisieren
        RefreshLayerList()
    End Sub
    ''' <summary>
    ''' Returns the first problem that prevents using the template, or an empty string. No base map
    ''' name counts as no problem here; BeforeNext checks for a base map separately.
    ''' </summary>
    Private Function VorlagenMangel(oXmlNI As XPathNodeIterator, oDatei As FileInfo) As String
        Dim _Grundkartenname As String = XmlWert(oXmlNI, "ExportMap/Grundkarte/Dateiname")
        If _Grundkartenname = "" Then Return ""

        ' The stored path is tried first; if it does not exist, a file of the same name beside the
        ' template XML is used, so templates still work after the folder is moved.
        Dim Bildpfad As String = _Grundkartenname
        If Not File.Exists(Bildpfad) Then
            Bildpfad = IO.Path.Combine(oDatei.DirectoryName, IO.Path.GetFileName(_Grundkartenname))
        End If

        If Not File.Exists(Bildpfad) Then
            Return "Das Kartenbild " & IO.Path.GetFileName(_Grundkartenname) & " liegt nicht vor."
        End If

        ' A ground resolution of 0 means missing (XmlZahl also returns 0 for empty or non-numeric
        ' values); the map then needs a world file beside the image to be usable.
        If XmlZahl(oXmlNI, "ExportMap/Grundkarte/Bodenaufloesung_X") = 0 Then
            If Not File.Exists(Beidatei(Bildpfad, True)) Then Return "Der Karte fehlt die Bodenauflösung; das Worldfile " & IO.Path.GetFileName(Beidatei(Bildpfad, True)) & " ist nicht vorhanden."
        End If
        ' Likewise an EPSG code of 0 requires a .prj projection file next to the image.
        If XmlZahl(oXmlNI, "ExportMap/Grundkarte/EPSG") = 0 Then
            If Not File.Exists(Beidatei(Bildpfad, False)) Then Return "Der Karte fehlt das Koordinatensystem; die Projektionsdatei " & IO.Path.GetFileName(Beidatei(Bildpfad, False)) & " ist nicht vorhanden."
        End If

        Return ""
    End Function
    ''' <summary>
    ''' Wrapper that reads the template file itself. A blank path, missing file, unreadable XML or
    ''' no ExportMap element all yield an empty string, so they are not reported as problems.
    ''' </summary>
    Private Function VorlagenMangel(XmlPfad As String) As String
        If XmlPfad.Trim() = "" Then
            Return ""
        End If
        If Not File.Exists(XmlPfad) Then
            Return ""
        End If

        'Vorlage von der Festplatte einlesen:
        Dim xDoc As XPathDocument
        Dim xNav As XPathNavigator
        Dim xNI As XPathNodeIterator
        Try
            xDoc = New XPathDocument(XmlPfad)
            xNav = xDoc.CreateNavigator()
            xNI = xNav.Select("//ExportMap")
            If xNI.Count = 0 Then
                Return ""
            End If

            Return VorlagenMangel(xNI, New IO.FileInfo(XmlPfad))

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the trimmed inner XML of the node at the given path below the iterator's current
    ''' node, or an empty string when the node is absent.
    ''' </summary>
    Private Function XmlWert(oXmlNI As XPathNodeIterator, Pfad As String) As String
        If oXmlNI.Current.SelectSingleNode(Pfad) Is Nothing Then
            Return ""
        End If
        Return oXmlNI.Current.SelectSingleNode(Pfad).InnerXml.Trim()
    End Function
    ''' <summary>
    ''' Turns a dot into a comma before the numeric check, so "12.5" becomes "12,5" and is then
    ''' parsed with the current culture's rules. Empty or non-numeric text gives 0, which callers
    ''' treat as missing.
    ''' </summary>
    Private Function XmlZahl(oXmlNI As XPathNodeIterator, Pfad As String) As Double
        Dim sZahl = XmlWert(oXmlNI, Pfad).Replace(".", ",")
        If sZahl = "" Then Return 0
        If Not IsNumeric(sZahl) Then Return 0

        Return CDbl(sZahl)
    End Function
    ''' <summary>
    ''' Builds the path of a companion file next to the image. Projection files always get ".prj".
    ''' World files take the first and third letters of the extension plus "w": ".tif" gives ".tfw",
    ''' ".png" gives ".pgw". Extensions with fewer than four characters, dot included, give ".wld".
    ''' </summary>
    Private Function Beidatei(Bildpfad As String, IstWorldfile As Boolean) As String
        Dim sExtension As String = IO.Path.GetExtension(Bildpfad).ToLower()
        Dim sBildname As String = IO.Path.Combine(IO.Path.GetDirectoryName(Bildpfad), IO.Path.GetFileNameWithoutExtension(Bildpfad))
        If Not IstWorldfile Then Return sBildname & ".prj"
        If sExtension.Length < 4 Then Return sBildname & ".wld"
        Return sBildname & "." & sExtension.Substring(1, 1) & sExtension.Substring(3, 1) & "w"
    End Function
    ''' <summary>
    ''' Combines description, problem text and image source for the description box. Example:
    ''' description "A", problem "P", local path "C:\k.tif" gives "A", a blank line, "P", then
    ''' "Quelle (örtlich): C:\k.tif". A local path wins over a URL.
    ''' </summary>
    Private Function BeschreibungMitQuelle() As String
        Dim sBeschreibung As String = ExportProperties.Beschreibung.TrimEnd()
        Dim sDatei_Quelle As String = ""
        Dim sTextMangel As String = VorlagenMangel(ExportProperties.XMLFilePath)

        If ExportProperties.Grundkarte_Path.Trim() <> "" Then
            sDatei_Quelle = "Quelle (örtlich): " & ExportProperties.Grundkarte_Path.Trim()
        ElseIf ExportProperties.Grundkarte_URL.Trim() <> "" Then
            sDatei_Quelle = "Quelle (online): " & ExportProperties.Grundkarte_URL.Trim()
        End If

        If sTextMangel <> "" Then
            If sDatei_Quelle = "" Then
                sDatei_Quelle = sTextMangel
            Else
                sDatei_Quelle = sTextMangel & vbNewLine & sDatei_Quelle
            End If
        End If

        ' Empty parts are left out so no stray blank lines appear.
        If sDatei_Quelle = "" Then Return sBeschreibung
        If sBeschreibung = "" Then Return sDatei_Quelle
        Return sBeschreibung & vbNewLine & vbNewLine & sDatei_Quelle
    End Function
    ''' <summary>
    ''' Replaces the preview image. The old image is detached first and then disposed, so the
    ''' control never keeps a disposed bitmap.
    ''' </summary>
    Private Sub VorschaubildSetzen(Datei As String)
        'Bild löschen 
        Dim oBild = picTemplate.Image
        picTemplate.Image = Nothing
        If oBild IsNot Nothing Then oBild.Dispose()

        If Datei.Trim() = "" Then Exit Sub
        If Not File.Exists(Datei.Trim()) Then Exit Sub

        Try
            'Neues Bild einlesen:
            Using fsOriginal As New FileStream(Datei.Trim(), FileMode.Open, FileAccess.Read)
                Using bmpOriginal As Image = Image.FromStream(fsOriginal)
                    ' The image is copied into a new Bitmap so the stream and decoded image can be
                    ' closed at once; GDI+ images read from a stream otherwise need that stream
                    ' kept open for their lifetime.
                    picTemplate.Image = New Bitmap(bmpOriginal)
                End Using
            End Using
        Catch ex As Exception
            ' Any load error leaves the box empty, and LoadTemplateData then sets the placeholder
            ' text.
            picTemplate.Image = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Refills the layer list from ExportProperties; each entry's Tag holds its layer object, and
    ''' the icon shows visibility. Selecting index 0 raises SelectedValueChanged, which shows that
    ''' layer when the layer page is visible.
    ''' </summary>
    Private Sub RefreshLayerList()
        'Layerliste aktualisieren:
        lstLayer.Items.Clear()
        lstLayer.Sorted = False
        For Each oLayer In ExportProperties.LayerProperties
            Dim sListItem = New ListItem()
            With sListItem
                .ShortText = oLayer.Bezeichnung
                .Tag = oLayer
                If oLayer.Sichtbar Then
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.VisioLine_16)
                Else
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.VisioLine_16_DIS)
                End If
            End With
            lstLayer.Items.Add(sListItem)
        Next

        If lstLayer.Items.Count > 0 Then
            lstLayer.SelectedIndex = 0
        End If

        'Neuzeichnen der Liste erzwingen, um Anzeigefehler zu korrigieren:
        lstLayer.Refresh()
    End Sub
    ''' <summary>
    ''' Lists every XML template below the template folder that fits the chosen map type and the
    ''' application's federal state, marks usable ones with an OK icon, and reselects the template
    ''' last used for this map type.
    ''' </summary>
    Private Sub RefreshTemplatesList()
        'Gewählten Kartentyp bestimmen:
        Dim sListItem As ListItem = Nothing
        Dim sSelectedItem As ListItem = Nothing
        Dim Darstellung As clsEnums.eMapType = clsEnums.eMapType.Fundpunktkarte
        Dim sFile As clsFileSearch = Nothing
        Dim xDoc As XPathDocument = Nothing
        Dim xNav As XPathNavigator
        Dim xNI As XPathNodeIterator
        Dim sWert As String = ""

        If _App Is Nothing Then Exit Sub

        ' If several options were checked, the last matching line wins; with none checked,
        ' Fundpunktkarte stays.
        If optMapType_Fundpunktkarte.Checked Then Darstellung = clsEnums.eMapType.Fundpunktkarte
        If optMapType_AnzahlKarteArten.Checked Then Darstellung = clsEnums.eMapType.AnzahlKarteArten
        If optMapType_AnzahlKarteBeobachtungen.Checked Then Darstellung = clsEnums.eMapType.AnzahlKarteBeobachtungen
        If optMapType_ZeitraumkarteDiagramme.Checked Then Darstellung = clsEnums.eMapType.ZeitraumkarteDiagramme
        If optMapType_ZeitraumkarteIcons.Checked Then Darstellung = clsEnums.eMapType.ZeitraumkarteIcons
        If optMapType_Nachweissicherheit.Checked Then Darstellung = clsEnums.eMapType.Nachweissicherheit

        'Wenn sich nichts geändert hat, abbrechen:
        If _TemplatesMapType = Darstellung Then Exit Sub

        With lstTemplates
            .Items.Clear()
            .Sorted = True
        End With

        'Kartentyp merken:
        _TemplatesMapType = Darstellung

        sFile = New clsFileSearch(_App.System.TemplateDataFolder, "*.*", "*")
        sFile.IsSearchInSubDirectorys = True
        ' Subfolders are searched, which is where templates are expected to live (see BeforeNext
        ' on PageTemplates).
        sFile.Search(New IO.DirectoryInfo(_App.System.TemplateDataFolder), "*.xml", Nothing)
        For Each fiDatei As IO.FileInfo In sFile.Files
            If Not IO.File.Exists(fiDatei.FullName) Then Continue For

            'Vorlage von der Festplatte einlesen:
            Try
                ' Files that are not well-formed XML are skipped without a message.
                xDoc = New XPathDocument(fiDatei.FullName)
            Catch ex As Exception
                Continue For
            End Try
            xNav = xDoc.CreateNavigator()
            xNI = xNav.Select("//ExportMap")
            If xNI.Count = 0 Then Continue For
            If xNI.Current.Select("ExportMap").Count = 0 Then Continue For

            'Kartentypen berücksichtigen, die von dieser Datei nicht erzeugt werden können:
            If xNI.Current.SelectSingleNode("ExportMap/Darstellung") IsNot Nothing Then
                sWert = xNI.Current.SelectSingleNode("ExportMap/Darstellung").InnerXml.Trim()
                If clsGlobalFunctions.IsNumber(sWert) Then
                    If CInt(sWert) <> Darstellung Then
                        Continue For
                    End If
                End If
            End If

            'Bundesländer berücksichtigen, die nicht verwendet werden können:
            If xNI.Current.SelectSingleNode("ExportMap/Bundesland") IsNot Nothing Then
                sWert = xNI.Current.SelectSingleNode("ExportMap/Bundesland").InnerXml.Trim()
                If clsGlobalFunctions.IsNumber(sWert) Then
                    If CInt(sWert) <> _App.System.Bundesland And CInt(sWert) <> 0 Then
                        Continue For
                    End If
                End If
            End If

            'Titel der Vorlage bestimmen:
            sWert = fiDatei.Name

            ' The title shown falls back to the file name when the template has no Titel element.
            If xNI.Current.SelectSingleNode("ExportMap/Titel") IsNot Nothing Then
                sWert = xNI.Current.SelectSingleNode("ExportMap/Titel").InnerXml.Trim()
            End If

            sListItem = New ListItem()
            With sListItem
                .ShortText = sWert
                .Tag = fiDatei.FullName
                ' The icon shows whether VorlagenMangel finds a problem, so broken templates are
                ' visible before selection.
                If VorlagenMangel(xNI, fiDatei) = "" Then
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Report_OK_16)
                Else
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Report_16)
                End If

            End With
            lstTemplates.Items.Add(sListItem)

            'Zuletzt gewählten Eintrag suchen:
            If fiDatei.FullName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFilePath_" & CInt(Darstellung), "") Then
                sSelectedItem = sListItem
            End If

        Next

        'Neuzeichnen der Liste erzwingen, um Anzeigefehler zu korrigieren:
        lstTemplates.Refresh()

        ' Without a remembered match the first entry is selected. With no entries, IndexOf of
        ' Nothing gives -1, leaving no selection.
        If sSelectedItem Is Nothing And lstTemplates.Items.Count > 0 Then
            lstTemplates.SelectedIndex = 0
        Else
            lstTemplates.SelectedIndex = lstTemplates.Items.IndexOf(sSelectedItem)
        End If

        'Gewählte Kartenvorlage anzeigen:
        RefreshSelectedTemplateData()

    End Sub
    ''' <summary>
    ''' With False the loaded template is written back to its own file. With True the user names a
    ''' new template, which gets its own subfolder in the template folder along with copies of the
    ''' old folder's non-XML files.
    ''' </summary>
    Private Sub SaveTemplate(SaveAsNewTemplate As Boolean)
        If Not SaveAsNewTemplate Then
            'Einstellungen in der aktuellen Datei speichern:
            If Not ExportProperties.SaveToXML() Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kartenvorlage nicht gespeichert", "Die Kartenvorlage" &
                                           " konnte nicht gespeichert werden.", _App.Version.AppTitle,
                                           MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If


        ' Taken before the new file is written, so it names the folder of the template loaded at
        ' that moment; its files are copied below.
        Dim sOrdner = IO.Path.GetDirectoryName(ExportProperties.XMLFilePath)
        Dim sOrdnerSelectedTemplate As String
        Dim sXMLFileSelectedTemplate As String

        'Neuen Namen der Vorlage abfragen:
        Using oForm As New frmInputExt("Kartenvorlage speichern", "Kartenvorlage speichern", ExportProperties.Titel)
            oForm.IsMultiLine = False
            oForm.Height = 120
            oForm.Width = 400
            ' Only letters, digits, umlauts, ß, '#', '_', '-' and space are allowed, since the
            ' value becomes a folder and file name.
            oForm.AllowedChars = "abcdefghijklmnopqrstuvwxyz_-ABCDEFGHIJKLMNOPQRSTUVWXYZäöüÄÖÜß#1234567890 "
            Do
                If oForm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                sOrdnerSelectedTemplate = _App.System.TemplateDataFolder.Trim()
                If Not sOrdnerSelectedTemplate.EndsWith("\") Then sOrdnerSelectedTemplate = sOrdnerSelectedTemplate & "\"
                sOrdnerSelectedTemplate = sOrdnerSelectedTemplate & oForm.Value.Trim()
                ' Example: input "Meine Karte" gives folder "…\Meine Karte" and file "…\Meine
                ' Karte\Meine_Karte.xml".
                sXMLFileSelectedTemplate = sOrdnerSelectedTemplate & "\" & oForm.Value.Trim().Replace(" ", "_") & ".xml"
                ' An existing folder of that name means the template exists; the dialog reopens
                ' until a free name is given or the user cancels.
                If IO.Directory.Exists(sOrdnerSelectedTemplate) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kartenvorlage bereits vorhanden", "Die gewählte Kartenvorlage ist bereits vorhanden." & vbNewLine & vbNewLine & "Bitte wählen Sie einen anderen Namen für die Kartenvorlage.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Else
                    Exit Do
                End If
            Loop
        End Using

        'Neues Verzeichnis anlegen:
        IO.Directory.CreateDirectory(sOrdnerSelectedTemplate)

        'Einstellungen in der neuen Datei speichern:
        If Not ExportProperties.SaveToXML(sXMLFileSelectedTemplate) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kartenvorlage nicht gespeichert", "Die Kartenvorlage" &
                                       " konnte nicht gespeichert werden.", _App.Version.AppTitle,
                                       MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        'Dateien kopieren:
        Dim sFile As New clsFileSearch(sOrdner, "*.*", "*")
        ' Only the top level of the source folder is copied; XML files are left out so the new
        ' template holds just its own XML.
        sFile.IsSearchInSubDirectorys = False
        sFile.Search(New IO.DirectoryInfo(sOrdner), "*.*", Nothing)
        For Each fiDatei As IO.FileInfo In sFile.Files
            Dim sExtension As String = IO.Path.GetExtension(fiDatei.FullName).Trim().ToLower()
            Select Case sExtension
                Case ".xml"
                    'Diese Datei nicht kopieren
                Case Else
                    'Weitere Dateien kopieren
                    FileCopy(fiDatei.FullName, sOrdnerSelectedTemplate & "\" & IO.Path.GetFileName(fiDatei.FullName))
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Routes header button clicks by the id given in InitData.
    ''' </summary>
    Private Sub grpExport_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpExport.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopfGeometriePaste
                GeometrieEinfuegen()
            Case cKnopfGeometrieDelete
                GeometrieEntfernen()
        End Select
    End Sub
    Private Sub grpLayer_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpLayer.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopfLayerAdd
                LayerHinzufuegen()
            Case cKnopfLayerRemove
                LayerEntfernen()
        End Select
    End Sub

#Region "Steuerelemente"

#Region "WizardControl"

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' Validates, stores user settings, offers to save changes, then closes with OK. A failed layer
    ''' check returns to the layer page and keeps the wizard open.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        ' Only a CreateMap export that is not for observations needs a filter condition on every
        ' visible layer; hidden layers are exempt.
        If Modus = eModus.CreateMap AndAlso Not IsForBeobachtungen Then
            'Prüfen, ob alle Layer eine Filterbedingung enthalten:
            For Each oLayer In ExportProperties.LayerProperties
                If oLayer.Sichtbar Then
                    If oLayer.WhereClause.Trim() = "" Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Layer ohne Filterbedingung", "Der Layer """ & oLayer.Bezeichnung & """ enthält keine Filterbedingung." & vbNewLine & vbNewLine & "Beim Export aus der gesamten Datenbank braucht jeder sichtbare Layer eine Filterbedingung. Definieren Sie sie in den Layereigenschaften oder blenden Sie den Layer aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        WizardControl.SelectedPage = PageLayer
                        Exit Sub
                    End If
                End If
            Next
        End If

        'Settings für Win-User speichern:
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastMapType", CStr(CInt(ExportProperties.Darstellung)))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFilePath_" & CInt(ExportProperties.Darstellung), ExportProperties.XMLFilePath)


        If ExportProperties.HasChanged Then
            If clsTaskDialog.ZeigeMeldung(Nothing, "Kartenvorlage speichern?", "Ihre Änderungen an der Kartenvorlage" &
             " wurden noch nicht gespeichert." & vbNewLine & vbNewLine & "Möchten Sie die Änderungen zunächst speichern?",
             _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                SaveTemplate(False)
            End If
        End If

        DialogResult = DialogResult.OK
        Close()
    End Sub
    ''' <summary>
    ''' Validates the page being left; setting e.Cancel keeps the wizard on it.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles WizardControl.BeforeNext
        Dim sSeitennummer As String = WizardControl.SelectedPage.Name

        Select Case sSeitennummer
            Case PageMapType.Name
                'Meldung, wenn zum Kartentyp keine Vorlagen vorhanden sind:
                If lstTemplates.Items.Count = 0 Then
                    _App.ShowMsgBox_Error("Keine Kartenvorlagen vorhanden", "Für den gewählten Kartentyp sind keine Kartenvorlagen vorhanden." & vbNewLine & vbNewLine & "Sie können keine Karte mit diesem Kartentyp erstellen.")
                    e.Cancel = True
                End If
            Case PageExport.Name
                ' Forces the layer grid to load, since the selected page is still the export page
                ' while moving on.
                RefreshSelectedLayerData(True)
            Case PageTemplates.Name
                'Meldung, wenn die Datei direkt im Vorlagenverzeichnis gespeichert ist:
                If _App.System.TemplateDataFolder = IO.Path.GetDirectoryName(_ExportProperties.XMLFilePath) Then
                    _App.ShowMsgBox_Error("Kartenvorlage am falschen Ort", "Die gewählte Kartenvorlage ist direkt im Kartenvorlagenverzeichnis (Templates) gespeichert." & vbNewLine & vbNewLine & "Speichern Sie die Kartenvorlage in einem separaten Unterordner.")
                    e.Cancel = True
                    Exit Sub
                End If

                'Meldung, wenn die Vorlage keine Grundkarte hat:
                If _ExportProperties.Grundkarte_Path = "" And _ExportProperties.Grundkarte_URL = "" Then
                    _App.ShowMsgBox_Error("Keine Grundkarte", "Die gewählte Kartenvorlage enthält keine Grundkarte." & vbNewLine & vbNewLine & "Möglicherweise ist die Kartenvorlage fehlerhaft konfiguriert.")
                    e.Cancel = True
                    Exit Sub
                End If

                'Meldung, wenn nicht ausgeführt werden kann:
                If Modus = eModus.CreateMap Then
                    Dim sTextMangel As String = VorlagenMangel(_ExportProperties.XMLFilePath)
                    If sTextMangel <> "" Then
                        _App.ShowMsgBox_Error("Kartenvorlage nicht verwendbar", "Mit dieser Kartenvorlage lässt sich keine Karte erzeugen." & vbNewLine & vbNewLine & sTextMangel)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select
    End Sub
    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
        If _App Is Nothing Then Exit Sub
        _App.System.ShowHelp(clsEnums.eHelpContext.Karte_exportieren, "")
    End Sub


#End Region

#Region "lstTemplates"

    ''' <summary>
    ''' Every change of template selection reloads the full template data, replacing unsaved edits
    ''' in ExportProperties.
    ''' </summary>
    Private Sub lstTemplates_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstTemplates.SelectedValueChanged
        RefreshSelectedTemplateData()
    End Sub

#End Region

#Region "lstLayer"

    ''' <summary>
    ''' Passes False so the layer grid is only reloaded while the layer page is visible.
    ''' </summary>
    Private Sub lstLayer_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstLayer.SelectedValueChanged
        RefreshSelectedLayerData(False)
    End Sub

#End Region

#End Region

#Region "Ereignisprozeduren"

    ''' <summary>
    ''' Shared handler for all six map type options.
    ''' </summary>
    Private Sub optMapType_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optMapType_Fundpunktkarte.CheckedChanged, optMapType_AnzahlKarteArten.CheckedChanged, optMapType_AnzahlKarteBeobachtungen.CheckedChanged, optMapType_ZeitraumkarteDiagramme.CheckedChanged, optMapType_ZeitraumkarteIcons.CheckedChanged, optMapType_Nachweissicherheit.CheckedChanged
        ' Anzuzeigenden Kartentyp bestimmen & Vorlagen anzeigen:
        RefreshTemplatesList()
    End Sub

    Private Sub cmdSaveTemplate_Click(sender As Object, e As EventArgs) Handles cmdSaveTemplate.Click
        SaveTemplate(False)
    End Sub

    Private Sub cmdSaveNewTemplate_Click(sender As Object, e As EventArgs) Handles cmdSaveNewTemplate.Click
        SaveTemplate(True)
    End Sub

#End Region

#Region "Layer"

    ''' <summary>
    ''' Adds a visible layer with default settings (red icon, size 36, no filter) and rebuilds the
    ''' list; the rebuild selects the first entry, not necessarily the new layer.
    ''' </summary>
    Private Sub LayerHinzufuegen()
        Dim sLayerProperties = New clsExportMapLayerProperties(_App) With {
               .Bezeichnung = "Fundpunkte",
               .Sichtbar = True,
               .WhereClause = "",
               .Icon_Farbe = Color.FromArgb(255, 0, 0),
               .Icon_Groesse = 36
        }
        _ExportProperties.LayerProperties.Add(sLayerProperties)

        'Liste aktualisieren:
        RefreshLayerList()

        'Kartendaten aktualisieren:
        RefreshSelectedLayerData(True)

    End Sub
    ''' <summary>
    ''' Removes the layer object stored in the selected entry's Tag from the template, then rebuilds
    ''' the list and grid.
    ''' </summary>
    Private Sub LayerEntfernen()
        Dim sSelectedItem = TryCast(lstLayer.SelectedItem, ListItem)
        If sSelectedItem Is Nothing Then Exit Sub
        If TypeOf sSelectedItem.Tag IsNot clsExportMapLayerProperties Then Exit Sub

        _ExportProperties.LayerProperties.Remove(sSelectedItem.Tag)

        'Liste aktualisieren:
        RefreshLayerList()

        'Kartendaten aktualisieren:
        RefreshSelectedLayerData(True)
    End Sub
    ''' <summary>
    ''' Raised by the bound layer when its name changes; updates the entry text in place without
    ''' rebuilding the list, which would reset the selection.
    ''' </summary>
    Private Sub _SelectedLayerProperties_LayerCaption_Changed() Handles _SelectedLayerProperties.LayerCaption_Changed
        'Namen in Ebene anpassen
        Dim sSelectedItem = TryCast(lstLayer.SelectedItem, ListItem)
        If sSelectedItem Is Nothing Then Exit Sub

        sSelectedItem.ShortText = _SelectedLayerProperties.Bezeichnung
        lstLayer.Refresh()
    End Sub
    ''' <summary>
    ''' Keeps the visibility icon of the selected entry in line with the layer, using the same icons
    ''' as RefreshLayerList.
    ''' </summary>
    Private Sub _SelectedLayerProperties_LayerVisible_Changed() Handles _SelectedLayerProperties.LayerVisible_Changed
        'Icon in Ebene anpassen
        Dim sSelectedItem = TryCast(lstLayer.SelectedItem, ListItem)
        If sSelectedItem Is Nothing Then Exit Sub

        If _SelectedLayerProperties.Sichtbar Then
            sSelectedItem.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.VisioLine_16)
        Else
            sSelectedItem.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.VisioLine_16_DIS)
        End If

        lstLayer.Refresh()
    End Sub

#End Region

#Region "Geometrie"

    ''' <summary>
    ''' Takes the drawing area geometry as WKT text from the clipboard; empty clipboard text leaves
    ''' the current geometry unchanged. The grid refresh shows the new value.
    ''' </summary>
    Private Sub GeometrieEinfuegen()
        Dim Geometrie As String = Clipboard.GetText()

        If Geometrie.Trim() = "" Then Exit Sub

        ExportProperties.Set_DrawGeometry_WKT(Geometrie)
        PropertyGrid_Export.Refresh()
    End Sub

    ''' <summary>
    ''' An empty WKT string clears the drawing area geometry.
    ''' </summary>
    Private Sub GeometrieEntfernen()
        ExportProperties.Set_DrawGeometry_WKT("")
        PropertyGrid_Export.Refresh()
    End Sub

#End Region

End Class
End Namespace
