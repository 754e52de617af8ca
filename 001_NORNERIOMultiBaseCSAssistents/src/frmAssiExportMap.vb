' Runs a wizard in which the user picks a map type, then an XML map template of that type, adjusts
' export and layer settings in two property grids, and can save those settings as a template.
' Choosing a map type calls RefreshTemplatesList, which scans the template folder. Selecting a
' template calls LoadTemplateData, which fills the one shared ExportProperties object that both
' grids and the layer list edit directly. Each layer list item carries its layer object in Tag,
' and the WithEvents field _SelectedLayerProperties keeps the list's caption and eye icon in step
' with grid edits. Finish stores the map type and template path in the registry, and InitData and
' RefreshTemplatesList read them back to preselect them next time.
Imports ComponentFactory.Krypton.Toolkit
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing.Drawing2D

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls

Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.RessourcenFiles


Public Class frmAssiExportMap
    ''' <summary>
    ''' Registry section that holds the last chosen map type and, for each map type, the last chosen
    ''' template path.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportMap"
    Private _App As clsApplication = Nothing
    Private _ExportProperties As clsExportMapProperties = Nothing
    ''' <summary>
    ''' Map type whose templates are currently listed in lstTemplates. RefreshTemplatesList rebuilds
    ''' the list only when the chosen type differs from this value, and then stores the new type
    ''' here.
    ''' </summary>
    Private _TemplatesMapType As eMapType = 0

    Public Enum eModus As Integer
        CreateMap = 1
        EditTemplate = 2
    End Enum

    ''' <summary>
    ''' Declared WithEvents so that caption and visibility edits in the layer grid raise the
    ''' handlers at the end of the class. It is reassigned on each layer selection, so only the
    ''' layer shown in the grid is observed.
    ''' </summary>
    Private WithEvents _SelectedLayerProperties As clsExportMapLayerProperties = Nothing

    Private _Modus As eModus
    ''' <summary>
    ''' Setting the mode re-titles all wizard pages at once through RefreshDesign.
    ''' </summary>
    Public Property Modus() As eModus
        Get
            Modus = _Modus
        End Get
        Set(ByVal Value As eModus)
            _Modus = Value
            RefreshDesign()
        End Set
    End Property

    Private _Init_XMLFile As String = ""
    ''' <summary>
    ''' If the file exists, the setter loads it and opens the export page with Back disabled, which
    ''' skips the map type and template pages. Otherwise the wizard starts at the map type page. It
    ''' needs _App to be set, because LoadTemplateData reads ExportProperties.
    ''' </summary>
    Public Property Init_XMLTemplateFile() As String
        Get
            Init_XMLTemplateFile = _Init_XMLFile
        End Get
        Set(ByVal Value As String)
            _Init_XMLFile = Value
            If (File.Exists(Init_XMLTemplateFile)) Then
                LoadTemplateData(Init_XMLTemplateFile)
                PageExport.BackEnabled = False
                WizardControl.SelectedPage = PageExport
            Else
                PageExport.BackEnabled = True
                WizardControl.SelectedPage = PageMapType
            End If

        End Set
    End Property

    ''' <summary>
    ''' Created lazily on first read, and only once _App is set; before that it returns Nothing.
    ''' Several handlers use the field _ExportProperties directly, so they rely on an earlier read
    ''' through this property having created it.
    ''' </summary>
    Public Property ExportProperties() As clsExportMapProperties
        Get
            If _App Is Nothing Then
                ExportProperties = Nothing
            Else
                If _ExportProperties Is Nothing Then _ExportProperties = New clsExportMapProperties(_App)
                ExportProperties = _ExportProperties
            End If
        End Get
        Set(ByVal Value As clsExportMapProperties)
            _ExportProperties = Value
        End Set
    End Property

    ' *******************************************************************************************************************************************
    ' INIT
    ' *******************************************************************************************************************************************
    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        ' Called after _App is assigned because it reads the registry and the resources through
        ' _App. Checking a radio button there raises CheckedChanged, so the template list is built
        ' during construction.
        InitData()
    End Sub

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' The registry values are written before the unsaved-changes prompt, so they are stored
    ''' whatever the user answers. The dialog closes with OK whether or not the changes are saved.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastMapType", ExportProperties.Darstellung)
        ' The key carries the map type number, so each type remembers its own template. For
        ' example, Darstellung 2 uses "LastXMLFilePath_2", the same key that RefreshTemplatesList
        ' builds from MapType.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFilePath_" & ExportProperties.Darstellung, ExportProperties.XMLFilePath)

        If ExportProperties.HasChanged Then
            ' A Yes answer saves into the currently loaded template without asking for a name.
            If (MessageBox.Show("Ihre Änderungen an der Kartenvorlage wurden noch nicht gespeichert." & vbCrLf & vbCrLf & "Möchten Sie die Änderungen zunächst speichern?" _
            , _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then SaveTemplate(False)
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets up the header icon, German button texts, page texts, help flags and grid button images,
    ''' and preselects the last used map type.
    ''' </summary>
    Sub InitData()


        PictureBox.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons32.Assistent)

        ' The stored value is converted with CInt and mapped onto a radio button. A missing key
        ' defaults to Fundpunktkarte, and any value that matches no case also selects
        ' Fundpunktkarte. Setting Checked raises CheckedChanged, which builds the template list.
        Select Case CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastMapType", CStr(eMapType.Fundpunktkarte)))
            Case eMapType.Fundpunktkarte : optMapType_Fundpunktkarte.Checked = True
            Case eMapType.Anzahl_Arten : optMapType_AnzahlKarteArten.Checked = True
            Case eMapType.Anzahl_Beobachtungen : optMapType_AnzahlKarteBeobachtungen.Checked = True
            Case eMapType.Zeitraumkarte_Diagramm : optMapType_ZeitraumkarteDiagramme.Checked = True
            Case eMapType.Zeitraumkarte_Icons : optMapType_ZeitraumkarteIcons.Checked = True
            Case eMapType.Nachweissicherheit : optMapType_Nachweissicherheit.Checked = True
            Case Else
                optMapType_Fundpunktkarte.Checked = True
        End Select


        'Die Standardsprache
        With Me.WizardControl
            'alle Buttons auf deutsch
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
            .HelpButton.Text = "&Hilfe"
            .HelpButton.Visible = True
            .HelpButton.Enabled = True
        End With

        'jeder einzelen Page
        With Me.PageMapType
            .Description = "Wählen Sie den zu exportierenden Kartentyp und die gewünschte Rasterweite aus."
            .Title = "Kartenexport"
        End With

        With Me.PageTemplates
            .Description = "Wählen Sie eine Exportvorlage aus."
            .Title = "Kartenexport"
        End With

        With Me.PageExport
            .Description = "Legen Sie bei Bedarf abweichende Exporteigenschaften fest."
            .Title = "Kartenexport"
        End With

        With Me.PageLayer
            .Description = "Legen Sie bei Bedarf abweichende Layereigenschaften fest."
            .Title = "Kartenexport"
        End With

        With Me.PageSaveTemplate
            .Description = "Speichern Sie Ihre Einstellungen für eine spätere Verwendung."
            .Title = "Kartenexport"
        End With

        ' Help is shown and enabled on all five pages, and each of them leads to
        ' WizardControl_Help.
        PageExport.HelpVisible = True
        PageLayer.HelpVisible = True
        PageMapType.HelpVisible = True
        PageSaveTemplate.HelpVisible = True
        PageTemplates.HelpVisible = True
        PageExport.HelpEnabled = True
        PageLayer.HelpEnabled = True
        PageMapType.HelpEnabled = True
        PageSaveTemplate.HelpEnabled = True
        PageTemplates.HelpEnabled = True

        ' Grids
        cmdLayerAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Layer_create)
        cmdLayerRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Layer_Delete)
        cmdPasteGeometrie.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy_Paste)
        cmdPasteGeometrie.ToolTipTitle = "Geometrie für den Zeichnungsbereich (WKT) aus Zwischenablage einfügen"
        cmdDeleteGeometrie.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)
        cmdDeleteGeometrie.ToolTipTitle = "Geometrie für den Zeichnungsbereich entfernen"


    End Sub

    ''' <summary>
    ''' Changes only page titles and descriptions. EditTemplate mode uses editing wording, and every
    ''' other mode uses the export wording.
    ''' </summary>
    Private Sub RefreshDesign()
        Select Case Modus
            Case eModus.EditTemplate
                With Me.PageMapType
                    .Title = "Kartenvorlage bearbeiten"
                    .Description = "Wählen Sie den zu bearbeitenden Kartentyp aus."
                End With

                With Me.PageTemplates
                    .Title = "Kartenvorlage bearbeiten"
                    .Description = "Wählen Sie eine Kartenvorlage aus."
                End With

                With Me.PageExport
                    .Title = "Kartenvorlage bearbeiten"
                    .Description = "Legen Sie die Exporteigenschaften fest."
                End With

                With Me.PageLayer
                    .Title = "Kartenvorlage bearbeiten"
                    .Description = "Legen Sie die Layereigenschaften fest."
                End With

                With Me.PageSaveTemplate
                    .Title = "Kartenvorlage bearbeiten"
                    .Description = "Speichern Sie Ihre Einstellungen für eine spätere Verwendung."
                End With

            Case Else
                With Me.PageMapType
                    .Title = "Kartenexport"
                    .Description = "Wählen Sie den zu exportierenden Kartentyp aus."
                End With

                With Me.PageTemplates
                    .Title = "Kartenexport"
                    .Description = "Wählen Sie eine Kartenvorlage aus."
                End With

                With Me.PageExport
                    .Title = "Kartenexport"
                    .Description = "Legen Sie bei Bedarf abweichende Exporteigenschaften fest."
                End With

                With Me.PageLayer
                    .Title = "Kartenexport"
                    .Description = "Legen Sie bei Bedarf abweichende Layereigenschaften fest."
                End With

                With Me.PageSaveTemplate
                    .Title = "Kartenexport"
                    .Description = "Speichern Sie Ihre Einstellungen für eine spätere Verwendung."
                End With

        End Select

    End Sub

    ''' <summary>
    ''' With ForceLoad False the method does nothing unless the layer page is showing. This lets
    ''' list selection changes made elsewhere, such as RefreshLayerList picking the first item,
    ''' leave the grid alone. BeforeNext on the export page and the add and remove buttons pass
    ''' True.
    ''' </summary>
    Private Sub RefreshSelectedLayerData(ByVal ForceLoad As Boolean)
        If (ForceLoad = False) And (WizardControl.SelectedPage.Name <> PageLayer.Name) Then Exit Sub

        Dim aKLI As KryptonListItem = lstLayer.SelectedItem

        If aKLI Is Nothing Then Exit Sub
        If aKLI.Tag Is Nothing Then Exit Sub


        If Not TypeOf aKLI.Tag Is clsExportMapLayerProperties Then Exit Sub

        _SelectedLayerProperties = aKLI.Tag

        ' The hidden properties depend on the map type, so the grid shows only the layer settings
        ' that apply to the current Darstellung.
        Dim aList As List(Of String) = _SelectedLayerProperties.HiddenAttributesList(ExportProperties.Darstellung)
        ' The upper bound is Count - 1, so three names give indices 0 to 2. An empty list gives a
        ' zero-length array, which hides nothing.
        Dim aHidden(aList.Count - 1) As String
        For i As Integer = 0 To aList.Count - 1
            aHidden.SetValue(aList.Item(i), i)
        Next

        With PropertyGrid_Layer
            .SelectedObject = _SelectedLayerProperties
            .HiddenProperties = aHidden
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Tag holds the template's full path, set in RefreshTemplatesList. A missing file is ignored
    ''' silently, and the picture box layout is suspended while the template loads.
    ''' </summary>
    Private Sub RefreshSelectedTemplateData()
        If lstTemplates.SelectedItem Is Nothing Then Exit Sub
        Dim ListItem As ListViewItem = lstTemplates.SelectedItem
        If ListItem Is Nothing Then Exit Sub
        If ListItem.Tag Is Nothing Then Exit Sub

        If Not File.Exists(ListItem.Tag) Then Exit Sub
        PictureBox.SuspendLayout()
        LoadTemplateData(ListItem.Tag)
        PictureBox.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Loads the XML into the shared ExportProperties, shows the preview image and description,
    ''' binds the export grid with its hidden properties, and rebuilds the layer list. Nothing
    ''' happens when the file does not exist.
    ''' </summary>
    Private Sub LoadTemplateData(ByVal sFile As String)

        If Not File.Exists(sFile) Then Exit Sub

        Dim bPicLoaded As Boolean = False

        ExportProperties.LoadFromXML(sFile)

        ' Sorted is set to True here, but RefreshLayerList switches it off again, so layers keep
        ' the order they have in the template.
        With lstLayer
            .Items.Clear()
            .DisplayMember = "Text"
            .ValueMember = "Tag"
            .Sorted = True
        End With

        ' The preview image takes priority, the base map is the fallback, and otherwise the
        ' picture stays empty. The picture box loads at once (WaitOnLoad), as a second template loaded
        ' while the first picture is still read in the background would fail; GDI+ reads the path as
        ' given, so it takes this system's separator.
        picTemplate.ImageLocation = ""
        If ExportProperties.Vorschaukarte_Path.Trim <> "" Then
            If File.Exists(ExportProperties.Vorschaukarte_Path.Trim) Then
                picTemplate.ImageLocation = ExportProperties.Vorschaukarte_Path.Replace("\"c, IO.Path.DirectorySeparatorChar)
                bPicLoaded = True
            End If
        End If

        ' The base map is used only if no preview image was found.
        If Not bPicLoaded And ExportProperties.Grundkarte_Path.Trim <> "" Then
            If File.Exists(ExportProperties.Grundkarte_Path.Trim) Then
                picTemplate.ImageLocation = ExportProperties.Grundkarte_Path.Replace("\"c, IO.Path.DirectorySeparatorChar)
            End If
        End If

        txtTemplate.Text = ExportProperties.Beschreibung

        ' The same list-to-array conversion as for layers; an empty list hides no properties.
        Dim aList As List(Of String) = ExportProperties.HiddenAttributesList
        Dim aHidden(aList.Count - 1) As String
        For i As Integer = 0 To aList.Count - 1
            aHidden.SetValue(aList.Item(i), i)
        Next

        With PropertyGrid_Export
            .SelectedObject = ExportProperties
            .HiddenProperties = aHidden
            .SetLabelColumnWidth(4)
            .Refresh()
        End With

        RefreshLayerList()

    End Sub

    ''' <summary>
    ''' Builds one list item per layer in ExportProperties.LayerProperties order. Tag holds the
    ''' layer object itself, so grid edits change the template data directly. The eye icon shows
    ''' Sichtbar.
    ''' </summary>
    Private Sub RefreshLayerList()
        Dim aKLI As KryptonListItem

        lstLayer.Items.Clear()
        lstLayer.Sorted = False
        For Each ALayer As clsExportMapLayerProperties In ExportProperties.LayerProperties
            aKLI = New KryptonListItem
            With aKLI
                .ShortText = ALayer.Bezeichnung
                .Tag = ALayer
                If ALayer.Sichtbar Then
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EyeOpen)
                Else
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eye_Blind)
                End If
            End With
            lstLayer.Items.Add(aKLI)
        Next

        ' Selecting the first item raises SelectedValueChanged. With no layers nothing is
        ' selected, and RefreshSelectedLayerData returns early.
        If lstLayer.Items.Count > 0 Then lstLayer.SelectedItem = lstLayer.Items.Item(0)

        lstLayer.Refresh()

    End Sub

    ''' <summary>
    ''' Lists the templates that match the checked map type and the application's Bundesland. It
    ''' then selects the last used template for that type, or else the first one, and loads it.
    ''' </summary>
    Private Sub RefreshTemplatesList()
        Dim lvi As ListViewItem = Nothing
        Dim lviSelected As ListViewItem = Nothing
        Dim MapType As eMapType = eMapType.Fundpunktkarte
        Dim FileSearch As clsFileSearch = Nothing
        Dim foldername As String = ""
        Dim queryXMLIterator As XPathNodeIterator
        Dim xPathDoc As XPathDocument = Nothing
        Dim xpathNavig As XPathNavigator
        Dim inhalt As String = ""

        'beim Starten der Komponente darf kein Event getriggert werden
        If _App Is Nothing Then Exit Sub

        'Alle Kartenvorlagen suchen
        If optMapType_Fundpunktkarte.Checked Then MapType = eMapType.Fundpunktkarte
        If optMapType_AnzahlKarteArten.Checked Then MapType = eMapType.Anzahl_Arten
        If optMapType_AnzahlKarteBeobachtungen.Checked Then MapType = eMapType.Anzahl_Beobachtungen
        If optMapType_ZeitraumkarteDiagramme.Checked Then MapType = eMapType.Zeitraumkarte_Diagramm
        If optMapType_ZeitraumkarteIcons.Checked Then MapType = eMapType.Zeitraumkarte_Icons
        If optMapType_Nachweissicherheit.Checked Then MapType = eMapType.Nachweissicherheit

        ' Unchecking one radio button and checking another raises two events. Whichever call runs
        ' once the new type is already checked rebuilds the list, and any later call finds the
        ' type unchanged and returns.
        If _TemplatesMapType = MapType Then Exit Sub

        With lstTemplates
            .Items.Clear()
            .DisplayMember = "Text"
            .ValueMember = "Tag"
            .Sorted = True
        End With

        _TemplatesMapType = MapType

        'alle speichern Kartenvorlagen suchen
        FileSearch = New clsFileSearch(_App.System.TemplateDataFolder, "*.*", "*")
        FileSearch.IsSearchInSubDirectorys = True
        FileSearch.Search(New DirectoryInfo(_App.System.TemplateDataFolder), "*.xml", Nothing)

        For Each aFile As FileInfo In FileSearch.Files

            If Not File.Exists(aFile.FullName) Then Continue For

            Try
                ' DTDs are ignored and no resolver is set, so no external resources are fetched.
                ' Files that cannot be parsed are skipped by the Catch.
                Using xmlReader As XmlReader = XmlReader.Create(aFile.FullName, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing})
                    xPathDoc = New XPathDocument(xmlReader)
                End Using
            Catch ex As Exception
                Continue For
            End Try
            foldername = System.IO.Path.GetFileName(Path.GetDirectoryName(aFile.FullName))
            xpathNavig = xPathDoc.CreateNavigator

            ' Alle Exports vom type ExportMap selektieren
            queryXMLIterator = xpathNavig.Select("//ExportMap")
            If queryXMLIterator.Count = 0 Then Continue For

            'Alle Elemente der Exports nach Bedingungen filtern
            If queryXMLIterator.Current.Select("ExportMap").Count = 0 Then Continue For

            ' Kartenart
            If queryXMLIterator.Current.SelectSingleNode("ExportMap/Darstellung") IsNot Nothing Then
                ' A numeric Darstellung must equal the chosen type, so a template with "3" is
                ' listed only for map type 3. A missing or non-numeric value filters nothing, so
                ' such a template appears under every type.
                inhalt = queryXMLIterator.Current.SelectSingleNode("ExportMap/Darstellung").InnerXml.Trim
                If clsGlobalFunctions.IsNumber(inhalt) Then
                    If CInt(inhalt) <> MapType Then Continue For
                End If
            End If

            ' Bundesland
            If queryXMLIterator.Current.SelectSingleNode("ExportMap/Bundesland") IsNot Nothing Then
                inhalt = queryXMLIterator.Current.SelectSingleNode("ExportMap/Bundesland").InnerXml.Trim
                If clsGlobalFunctions.IsNumber(inhalt) Then
                    ' Bundesland 0 matches every state. For example, a template with 5 is skipped
                    ' when the application's Bundesland is 7, but a template with 0 is shown. A
                    ' missing or non-numeric value also passes.
                    If CInt(inhalt) <> _App.System.Bundesland And CInt(inhalt) <> 0 Then Continue For
                End If
            End If

            ' jetzt den Titel festsetzen
            inhalt = aFile.Name
            If queryXMLIterator.Current.SelectSingleNode("ExportMap/Titel") IsNot Nothing Then
                inhalt = queryXMLIterator.Current.SelectSingleNode("ExportMap/Titel").InnerXml.Trim
            End If

            lvi = New ListViewItem
            With lvi
                .Text = inhalt
                .Tag = aFile.FullName
            End With
            lstTemplates.Items.Add(lvi)

            ' Compares the full path with the last template saved for this map type on Finish; a
            ' match becomes the item to preselect.
            If aFile.FullName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastXMLFilePath_" & MapType, "") Then lviSelected = lvi

        Next

        lstTemplates.Refresh()

        ' With no remembered match the first template is selected. With an empty list SelectedItem
        ' is set to Nothing.
        If lviSelected Is Nothing And lstTemplates.Items.Count > 0 Then
            lstTemplates.SelectedItem = lstTemplates.Items.Item(0)
        Else
            lstTemplates.SelectedItem = lviSelected
        End If

        ' Loads the selected template directly, whether or not setting SelectedItem raised
        ' SelectedValueChanged.
        RefreshSelectedTemplateData()

    End Sub

    ''' <summary>
    ''' With False, the method calls SaveToXML with an empty path and reports failure in a message
    ''' box. With True, it asks for a name and creates a subfolder of that name in the template
    ''' folder. It writes the XML there with spaces in the name turned into underscores, and copies
    ''' the other files of the current template folder into the new one. For example, "Rote Liste"
    ''' gives the folder "Rote Liste" and the file "Rote_Liste.xml".
    ''' </summary>
    Private Sub SaveTemplate(ByVal SaveAsNewTemplate As Boolean)

        Dim success As Boolean = True
        If Not SaveAsNewTemplate Then
            success = ExportProperties.SaveToXML("")
            If Not success Then MessageBox.Show("Die Kartenvorlage konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Read before SaveToXML runs; it is the source folder for the copy step below.
            Dim CurrentDirectory As String = System.IO.Path.GetDirectoryName(ExportProperties.XMLFilePath)
            Dim inputdlg As New frmInputExt(_App.Version.AppTitle, "Kartenvorlage speichern", ExportProperties.Titel)
            inputdlg.IsMultiLine = False
            inputdlg.Height = 120
            inputdlg.Width = 400

            ' The name may contain only letters, umlauts, ß, digits, underscore, hyphen, # and
            ' space, so it cannot hold path separators.
            inputdlg.AllowedChars = "abcdefghijklmnopqrstuvwxyz_-ABCDEFGHIJKLMNOPQRSTUVWXYZäöüÄÖÜß#1234567890 "

            Dim NewTemplatePath As String
            Dim NewXMLFile As String
            ' Asks again until the name's folder does not exist yet. Cancel leaves the method
            ' without saving anything.
            While True
                If Not inputdlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Exit Sub
                NewTemplatePath = _App.System.TemplateDataFolder.Trim
                ' A backslash is added only when the folder path does not already end in one.
                If Not NewTemplatePath.EndsWith("\") Then NewTemplatePath &= "\"
                NewTemplatePath &= inputdlg.Value.Trim
                NewXMLFile = NewTemplatePath & "\" & inputdlg.Value.Trim.Replace(" ", "_") & ".xml"
                If Not Directory.Exists(NewTemplatePath) Then
                    Exit While
                Else
                    MessageBox.Show("Die gewählte Kartenvorlage ist bereits vorhanden." & vbCrLf & vbCrLf & "Bitte wählen Sie einen anderen Namen für die Kartenvorlage.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End While

            System.IO.Directory.CreateDirectory(NewTemplatePath)

            success = ExportProperties.SaveToXML(NewXMLFile)

            If Not success Then
                MessageBox.Show("Die Kartenvorlage konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' If saving fails, the folder just created is deleted with its contents, so no
                ' partial template is left behind.
                If Directory.Exists(NewTemplatePath) Then Directory.Delete(NewTemplatePath, True)
                Exit Sub
            End If

            'jetzt alle Elemente aus dem Templates Ordner kopieren
            Dim FileSearchSource As New clsFileSearch(CurrentDirectory, "*.*", "*")
            ' Only files directly in the source folder are copied; subfolders are not.
            FileSearchSource.IsSearchInSubDirectorys = False
            FileSearchSource.Search(New DirectoryInfo(CurrentDirectory), "*.*", Nothing)

            For Each SourceFile As FileInfo In FileSearchSource.Files

                ' XML files are skipped, so the old template XML is not copied next to the new
                ' one. Everything else is copied into the new folder.
                Select Case System.IO.Path.GetExtension(SourceFile.FullName).Trim.ToLower
                    Case Is = ".xml"
                        Continue For
                    Case Else
                End Select

                FileCopy(SourceFile.FullName, NewTemplatePath & "\" & System.IO.Path.GetFileName(SourceFile.FullName))
            Next

        End If


    End Sub

    Private Sub lstTemplates_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedValueChanged
        RefreshSelectedTemplateData()
    End Sub

    Private Sub lstLayer_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLayer.SelectedValueChanged
        RefreshSelectedLayerData(False)
    End Sub

    ''' <summary>
    ''' All six map type radio buttons share this handler.
    ''' </summary>
    Private Sub optMapType_AnzahlKarteArten_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMapType_Nachweissicherheit.CheckedChanged, optMapType_ZeitraumkarteIcons.CheckedChanged, optMapType_ZeitraumkarteDiagramme.CheckedChanged, optMapType_AnzahlKarteBeobachtungen.CheckedChanged, optMapType_Fundpunktkarte.CheckedChanged, optMapType_AnzahlKarteArten.CheckedChanged
        RefreshTemplatesList()
    End Sub

    Private Sub cmdSaveTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveTemplate.Click
        SaveTemplate(False)
    End Sub

    Private Sub cmdSaveNewTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveNewTemplate.Click
        SaveTemplate(True)
    End Sub

    ''' <summary>
    ''' Checks the current page before moving on; e.Cancel keeps the user on that page. On the map
    ''' type page at least one template must exist. On the templates page the template must sit in a
    ''' subfolder and must have a base map.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Select Case WizardControl.SelectedPage.Name
            Case PageMapType.Name
                If lstTemplates.Items.Count = 0 Then
                    _App.ShowMsgBox_Error("Für den gewählten Kartentyp sind keine Kartenvorlagen vorhanden." & vbCrLf & vbCrLf & "Sie können keine Karte mit diesem Kartentyp erstellen.")
                    e.Cancel = True
                End If

            Case PageExport.Name
                ' When Next is pressed the selected page is still the export page, so ForceLoad
                ' True is needed to fill the layer grid for the page that comes next.
                RefreshSelectedLayerData(True)

            Case PageTemplates.Name

                'Ist die Kartenvorlage direkt im Templates Ordner gespeichert?
                'Wenn ja, so darf Sie nicht bearbeitet werden
                'Der Benutzer muss sie in einen Unterordner kopieren
                If _App.System.TemplateDataFolder = System.IO.Path.GetDirectoryName(_ExportProperties.XMLFilePath) Then
                    _App.ShowMsgBox_Error("Die gewählte Kartenvorlage ist direkt im Kartenvorlagenverzeichnis (Templates) gespeichert." & vbCrLf & vbCrLf & "Speichern Sie die Kartenvorlage in einem separaten Unterordner.")
                    e.Cancel = True
                    Exit Sub
                End If

                'Enthält die Kartenvorlage eine Grundkarte?
                'Grundkarte aus den EinzenExportparametern prüfen
                'Wenn kein Pfad vorhanden ist, sollte wenigstens eine URL exitieren
                If _ExportProperties.Grundkarte_Path = "" And _ExportProperties.Grundkarte_URL = "" Then
                    _App.ShowMsgBox_Error("Die gewählte Kartenvorlage enthält keine Grundkarte." & vbCrLf & vbCrLf & "Möglicherweise ist die Kartenvorlage fehlerhaft konfiguriert.")

                    e.Cancel = True
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Every help request opens the Kartenexport help context.
    ''' </summary>
    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Help
        If _App Is Nothing Then Exit Sub
        _App.System.ShowHelp(eHelpContext.Kartenexport, "")

    End Sub

    ''' <summary>
    ''' The title bar help button opens the same help. Setting Cancel stops the form from switching
    ''' into its own help-cursor mode.
    ''' </summary>
    Private Sub frmAssiExportMap_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        WizardControl_Help(Nothing, Nothing)
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Adds a layer with default settings at the end of the list. RefreshLayerList then selects the
    ''' first item, so the grid shows the first layer rather than the new one.
    ''' </summary>
    Private Sub cmdLayerAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLayerAdd.Click
        Dim aNewLayer As New clsExportMapLayerProperties(_App)
        With aNewLayer
            .Bezeichnung = "Fundpunkte"
            .Sichtbar = True
            .WhereClause = ""
            .Icon_Farbe = Drawing.Color.FromArgb(255, 0, 0)
            .Icon_Groesse = 36
        End With

        _ExportProperties.LayerProperties.Add(aNewLayer)

        RefreshLayerList()
        RefreshSelectedLayerData(True)
    End Sub

    Private Sub cmdLayerRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLayerRemove.Click

        If lstLayer.SelectedItems.Count = 0 Then Exit Sub
        ' SelectedItem is late-bound; Tag holds the layer object, so Remove finds it by reference
        ' in LayerProperties.
        If Not TypeOf lstLayer.SelectedItem.tag Is clsExportMapLayerProperties Then Exit Sub

        _ExportProperties.LayerProperties.Remove(lstLayer.SelectedItem.tag)

        RefreshLayerList()
        RefreshSelectedLayerData(True)
    End Sub

    ''' <summary>
    ''' Raised through the WithEvents field for the layer shown in the grid, which is the selected
    ''' list item, so the item's caption is updated in place.
    ''' </summary>
    Private Sub _SelectedLayerProperties_LayerCaption_Changed() Handles _SelectedLayerProperties.LayerCaption_Changed
        lstLayer.SelectedItem.shorttext = _SelectedLayerProperties.Bezeichnung
        lstLayer.Refresh()
    End Sub

    ''' <summary>
    ''' Swaps the selected item's eye icon so it matches the new Sichtbar value, as RefreshLayerList
    ''' does.
    ''' </summary>
    Private Sub _SelectedLayerProperties_LayerVisible_Changed() Handles _SelectedLayerProperties.LayerVisible_Changed
        If _SelectedLayerProperties.Sichtbar Then
            lstLayer.SelectedItem.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EyeOpen)
        Else
            lstLayer.SelectedItem.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eye_Blind)
        End If
        lstLayer.Refresh()
    End Sub

    ''' <summary>
    ''' Clipboard text is passed on as WKT without any check here. Empty or whitespace-only text is
    ''' ignored, and the grid is refreshed so it shows the new value.
    ''' </summary>
    Private Sub cmdPasteGeometrie_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPasteGeometrie.Click
        Dim wkt As String = Clipboard.GetText

        If wkt.Trim = "" Then Exit Sub

        ExportProperties.Set_DrawGeometry_WKT(wkt)
        PropertyGrid_Export.Refresh()
    End Sub

    Private Sub cmdDeleteGeometrie_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDeleteGeometrie.Click
        ' Passes an empty WKT string and refreshes the export grid.
        ExportProperties.Set_DrawGeometry_WKT("")
        PropertyGrid_Export.Refresh()
    End Sub

    ''' <summary>
    ''' Sizes the header description label for the current DPI, leaving more room on the right when
    ''' a header icon is present.
    ''' </summary>
    Private Sub frmAssiExportMap_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New System.Drawing.Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New System.Drawing.Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub


End Class
