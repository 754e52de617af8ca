' Lets the host show or hide single layers and their labels, offers a right-click menu of zoom,
' selection and export commands, saves and loads layers as indented XML files with the .dslx
' extension, and switches the map between interaction modes. The public members that take a layer
' key look the layer up through GetLayerByKey or GetFeatureLayerByKey and return a neutral value
' when the key is unknown. All menu items route to Menu_Clicked, which dispatches on the numeric
' constants declared here. The file dialogs remember the last used path under two setting names,
' and SetMapModus resets drawing state, the selection and the side panels before it refreshes the
' map and raises MapModeChanged.
Imports System.IO
Imports System.Xml
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports DotSpatial.Controls
Imports DotSpatial.Symbology
Imports DotSpatial.Serialization

Partial Public Class Map_Control
    Inherits UserControl

#Region " Layer "

    ''' <summary>
    ''' Reads or sets whether the layer with the given key is drawn. An unknown key reads as False
    ''' and makes the setter do nothing, so callers need not call LayerExists first. A successful
    ''' set refreshes the map at once, so the change shows without another call.
    ''' </summary>
    Public Property LayerVisible(LayerKey As String) As Boolean
        Get
            If Not LayerExists(LayerKey) Then Return False
            Dim Layer As IMapLayer = GetLayerByKey(LayerKey)
            Return Layer.IsVisible
        End Get
        Set(value As Boolean)
            If Not LayerExists(LayerKey) Then Exit Property
            Dim Layer As IMapLayer = GetLayerByKey(LayerKey)
            Layer.IsVisible = value
            Map.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Reads or sets the visibility of a feature layer's label layer. The getter returns False for
    ''' an unknown key, for a layer that is not a feature layer, and for a feature layer without a
    ''' label layer, so False does not tell these cases apart. The setter ignores all three cases
    ''' and creates no label layer. It refreshes the map only when it actually changed a label
    ''' layer.
    ''' </summary>
    Public Property LayerLabelVisible(LayerKey As String) As Boolean
        Get
            If Not LayerExists(LayerKey) Then Return False
            If Not LayerIsFeatureLayer(LayerKey) Then Return False
            Dim oLayer As FeatureLayer = GetFeatureLayerByKey(LayerKey)
            If oLayer.LabelLayer IsNot Nothing Then
                Return oLayer.LabelLayer.IsVisible
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If Not LayerExists(LayerKey) Then Exit Property
            If Not LayerIsFeatureLayer(LayerKey) Then Exit Property
            Dim oLayer As FeatureLayer = GetFeatureLayerByKey(LayerKey)
            If oLayer.LabelLayer IsNot Nothing Then
                oLayer.LabelLayer.IsVisible = value
                Map.Refresh()
            End If
        End Set
    End Property

#End Region

#Region " ContextMenu "

    ''' <summary>
    ''' Command codes for the context menu. Each value is passed to AddToolStripMenuItem as a string
    ''' and read back from the clicked item's Tag in Menu_Clicked, so the numbers must stay
    ''' distinct. Every new item needs both a constant here and a matching Case there.
    ''' </summary>
    Private Const cMenu_Zoom_In As Integer = 2001
    Private Const cMenu_Zoom_Out As Integer = 2002
    Private Const cMenu_Zoom_All As Integer = 2003
    Private Const cMenu_Zoom_To_Selected_Layer As Integer = 2004
    Private Const cMenu_Zoom_To_Selection As Integer = 2005
    Private Const cMenu_Zoom_Prev_Extent As Integer = 2006
    Private Const cMenu_Refresh_Map As Integer = 2007
    Private Const cMenu_Selection_Invert As Integer = 2008
    Private Const cMenu_Selection_Clear As Integer = 2009
    Private Const cMenu_Selection_Delete As Integer = 2010
    Private Const cMenu_Selection_Export As Integer = 2011
    Private Const cMenu_Save_Image As Integer = 2012

    ''' <summary>
    ''' Builds a fresh context menu and attaches it to the map, replacing any strip assigned before.
    ''' Items appear in the order they are added: the zoom group, a separator, refresh, a separator,
    ''' the selection group, a separator and the image export. Every item uses Menu_Clicked as its
    ''' click handler. Items without an icon are added with a text-only display style.
    ''' </summary>
    Private Sub Create_ContextMenu()

        Dim oControl As New clsControls
        Dim oRessource As New clsRessourcen

        _ContextMenu = New ContextMenuStrip
        With _ContextMenu
            .Items.Clear()
            .LayoutStyle = ToolStripLayoutStyle.Table
        End With

        'Diverse
        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Zoom_In.ToString, "Vergrößern",
                                      cMenu_Zoom_In.ToString, oRessource.GetImage(eIcons16.Zoom_In),
                                      "Vergrößern", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Zoom_Out.ToString, "Verkleinern",
                                      cMenu_Zoom_Out.ToString, oRessource.GetImage(eIcons16.Zoom_Out),
                                      "Verkleinern", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Zoom_All.ToString, "Zoom auf volle Ausdehnung",
                                      cMenu_Zoom_All.ToString, oRessource.GetImage(eIcons16.Zoom_100),
                                      "Zoom auf volle Ausdehnung", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Zoom_To_Selected_Layer.ToString, "Zoom auf aktiven Layer",
                                      cMenu_Zoom_To_Selected_Layer.ToString, Nothing,
                                      "Zoom auf aktiven Layer", ToolStripItemDisplayStyle.Text,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Zoom_To_Selection.ToString, "Zoom auf Auswahl",
                                      cMenu_Zoom_To_Selection.ToString, Nothing,
                                      "Zoom auf Auswahl", ToolStripItemDisplayStyle.Text,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Zoom_Prev_Extent.ToString, "Zoom auf vorherige Ausdehnung",
                                      cMenu_Zoom_Prev_Extent.ToString, oRessource.GetImage(eIcons16.Zoom_Windows),
                                      "Zoom auf vorherige Ausdehnung", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripSeparator(_ContextMenu, "", Nothing)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Refresh_Map.ToString, "Ansicht aktualisieren",
                                      cMenu_Refresh_Map.ToString, oRessource.GetImage(eIcons16.Refresh),
                                      "Ansicht aktualisieren", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripSeparator(_ContextMenu, "", Nothing)

        'Selektion
        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Selection_Invert.ToString, "Auswahl umkehren",
                                      cMenu_Selection_Invert.ToString, Nothing,
                                      "Auswahl umkehren", ToolStripItemDisplayStyle.Text,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Selection_Clear.ToString, "Auswahl aufheben",
                                      cMenu_Selection_Clear.ToString, oRessource.GetImage(eIcons16.Delete),
                                      "Auswahl aufheben", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Selection_Delete.ToString, "Ausgewählte Elemente löschen",
                                      cMenu_Selection_Delete.ToString, oRessource.GetImage(eIcons16.Shape_Delete),
                                      "Ausgewählte Elemente löschen", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Selection_Export.ToString, "Auswahl exportieren",
                                      cMenu_Selection_Export.ToString, oRessource.GetImage(eIcons16.ExportShape),
                                      "Auswahl exportieren", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)

        oControl.AddToolStripSeparator(_ContextMenu, "", Nothing)

        'Bild umwandeln
        oControl.AddToolStripMenuItem(_ContextMenu,
                                      cMenu_Save_Image.ToString, "Karte als Bild speichern...",
                                      cMenu_Save_Image.ToString, oRessource.GetImage(eIcons16.Picture_Save),
                                      "Karte als Bild speichern...", ToolStripItemDisplayStyle.ImageAndText,
                                      AddressOf Menu_Clicked, Keys.None)


        ' Assigning the strip here is what makes it open on right-click over the map; without this
        ' line the strip built above is never shown.
        Map.ContextMenuStrip = _ContextMenu

    End Sub

    ''' <summary>
    ''' Dispatches a click from any context menu item, using the sender's Tag as its only input. A
    ''' sender that is not a ToolStripMenuItem leaves the tag Nothing, and a tag that IsNumber
    ''' rejects makes the handler do nothing, so CInt only ever sees a numeric tag. For example, a
    ''' tag of "2009" converts to 2009 and clears the selection.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)

        Dim oTag As Object = Nothing
        Dim oItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If oItem IsNot Nothing Then oTag = oItem.Tag

        If IsNumber(oTag) Then
            Select Case CInt(oTag)

                Case cMenu_Refresh_Map
                    RefreshMap(Nothing)
                Case cMenu_Save_Image
                    NORNERIO.Standard.Components.clsGlobalFunctions.ShowNotImplemented(_AppTitle, "Diese Funktion ist noch nicht implementiert.")
                Case cMenu_Selection_Clear
                    SelectionClear(True)
                Case cMenu_Selection_Delete
                    ' The user is asked before any features are deleted; any answer other than Yes
                    ' leaves the selection and its features untouched.
                    If System.Windows.Forms.MessageBox.Show("Möchten Sie die ausgewählten Elemente wirklich löschen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        SelectionDeleteFeatures(True)
                    End If
                Case cMenu_Selection_Export
                    ' ExportShapeFile returns the path it wrote, or a blank string when nothing
                    ' was written, which ends the handler here.
                    Dim FileName As String = ExportShapeFile(SelectionLayerKey, "", 0, True, 0, False)
                    If FileName.Trim = "" Then Exit Sub
                    ' Only a returned path backed by an existing file leads to the offer to load
                    ' the new shapefile as a layer. After loading, the map is refreshed so the
                    ' layer is drawn.
                    If IO.File.Exists(FileName) Then
                        If System.Windows.Forms.MessageBox.Show("Möchten Sie die erstellte Shape-Datei Ihrem Projekt hinzufügen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            AddLayer_File(FileName, False, False)
                            RefreshMap(Nothing)
                        End If
                    End If
                Case cMenu_Selection_Invert
                    SelectionInvert(True)
                Case cMenu_Zoom_All
                    ZoomToFullExtent()
                Case cMenu_Zoom_In
                    Map.ZoomIn()
                Case cMenu_Zoom_Out
                    Map.ZoomOut()
                Case cMenu_Zoom_Prev_Extent
                    NORNERIO.Standard.Components.clsGlobalFunctions.ShowNotImplemented(_AppTitle, "Diese Funktion ist noch nicht implementiert.")
                Case cMenu_Zoom_To_Selected_Layer
                    ' Without a selected layer in the legend, this item does nothing.
                    If Map.Layers.SelectedLayer IsNot Nothing Then ZoomToLayer(Map.Layers.SelectedLayer.Key)
                Case cMenu_Zoom_To_Selection
                    ZoomToSelection()

            End Select
        End If

    End Sub

#End Region

#Region " Serialization "

    ''' <summary>
    ''' Loads a layer from a .dslx file and returns it without adding it to the map, so the caller
    ''' decides where it goes. A blank FileName opens a file dialog. A cancelled dialog, a blank
    ''' name or a path that does not exist all return Nothing. A file that is not well-formed XML
    ''' throws from XmlDocument.Load to the caller.
    ''' </summary>
    Public Function LayerFromFile(Optional FileName As String = "") As IMapLayer

        If FileName.Trim = "" Then

            Using oLoadDialog As New OpenFileDialog()
            With oLoadDialog
                .Filter = "Desktop-GIS Layer-Datei (*.dslx)|*.dslx"
                .FilterIndex = 1

                'Das Verzeichnis laden
                FileName = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastOpenLayerFile", "")
                If FileName <> "" Then
                    Dim oFileInfo As New FileInfo(FileName)
                    FileName = oFileInfo.DirectoryName
                End If

                .InitialDirectory = FileName
                .Title = "Layer laden..."
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.dslx"

                If .ShowDialog(Me) <> DialogResult.OK Then Return Nothing
                FileName = .FileName
                If FileName = "" Then Return Nothing
                ' The chosen path is stored only after the dialog was confirmed, so a cancel keeps
                ' the folder remembered from the last successful load.
                Reg.Save34uFormSetting(_AppTitle, cRegistryName, "LastOpenLayerFile", FileName)

            End With
            End Using

        End If

        ' A FileName supplied by the caller skips the dialog entirely and reaches these checks
        ' directly.
        If FileName.Trim = "" Then Return Nothing
        If Not File.Exists(FileName) Then Return Nothing
        Cursor.Current = Cursors.WaitCursor

        Dim oDocument As New XmlDocument
        ' With no resolver, the XmlDocument fetches no external entities or DTDs named in the
        ' file, so loading reads only the file itself.
        oDocument.XmlResolver = Nothing
        oDocument.Load(FileName)

        Dim oDeserializer As New XmlDeserializer()
        ' The loaded document is passed to the DotSpatial deserializer as its InnerXml string, and
        ' the result is typed as IMapLayer whatever concrete layer the file describes.
        Dim oLayer As IMapLayer = oDeserializer.Deserialize(Of IMapLayer)(oDocument.InnerXml)
        Return oLayer

    End Function

    ''' <summary>
    ''' Copies the drawing settings of a layer saved in a .dslx file onto an existing map layer. The
    ''' target object stays in the map, and only its symbology, symbolizers and labels change. Any
    ''' layer kind other than point, line or polygon returns False, as do an unknown key, a
    ''' cancelled dialog or a missing file. True means the file was read: when the saved layer has a
    ''' different geometry kind than the target, no branch below matches and the target keeps its
    ''' look.
    ''' </summary>
    Public Function LayerSymbologyLoad(LayerKey As String, Optional FileName As String = "") As Boolean
        Dim oMapLayer As IMapLayer = GetLayerByKey(LayerKey)
        If oMapLayer Is Nothing Then Return False

        ' The target's kind is checked before the dialog opens, so the user is never asked for a
        ' file for a layer that cannot take the settings.
        If Not TypeOf oMapLayer Is MapPointLayer AndAlso
            Not TypeOf oMapLayer Is MapLineLayer AndAlso
            TryCast(oMapLayer, MapPolygonLayer) Is Nothing Then Return False

        If FileName.Trim = "" Then

            Using oLoadDialog As New OpenFileDialog()
            With oLoadDialog
                .Filter = "Desktop-GIS Layer-Datei (*.dslx)|*.dslx"
                .FilterIndex = 1

                'Das Verzeichnis laden
                FileName = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastOpenLayerFile", "")
                If FileName <> "" Then
                    Dim oFileInfo As New FileInfo(FileName)
                    FileName = oFileInfo.DirectoryName
                End If

                .InitialDirectory = FileName
                .Title = "Darstellungseigenschaften aus Layer laden..."
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.dslx"

                If .ShowDialog(Me) <> DialogResult.OK Then Return False
                FileName = .FileName
                If FileName = "" Then Return False
                Reg.Save34uFormSetting(_AppTitle, cRegistryName, "LastOpenLayerFile", FileName)

            End With
            End Using

        End If

        If FileName.Trim = "" Then Return False
        If Not File.Exists(FileName) Then Return False
        Cursor.Current = Cursors.WaitCursor

        Dim oDocument As New XmlDocument
        oDocument.XmlResolver = Nothing
        oDocument.Load(FileName)

        Dim oDeserializer As New XmlDeserializer()
        ' The saved layer is rebuilt only as a source of settings; it is never added to the map.
        Dim oLayer As IMapLayer = oDeserializer.Deserialize(Of IMapLayer)(oDocument.InnerXml)

        ' The outer test picks the saved layer's kind, and the inner test requires the target to
        ' be of the same kind, because each branch casts both layers to the same class before
        ' copying.
        If TypeOf oLayer Is MapPointLayer Then
            If TypeOf oMapLayer Is MapPointLayer Then

                ' The scheme, the normal symbolizer and the selection symbolizer are copied
                ' through IDescriptor.CopyProperties into the target's existing objects. No new
                ' instance is assigned, so only the property values of the target's own objects
                ' change.
                CType(CType(oMapLayer, MapPointLayer).Symbology, IDescriptor).CopyProperties(CType(oLayer, MapPointLayer).Symbology)
                CType(CType(oMapLayer, MapPointLayer).Symbolizer, IDescriptor).CopyProperties(CType(oLayer, MapPointLayer).Symbolizer)
                CType(CType(oMapLayer, MapPointLayer).SelectionSymbolizer, IDescriptor).CopyProperties(CType(oLayer, MapPointLayer).SelectionSymbolizer)

                ' Labels are handled differently from the symbolizers. A saved label layer object
                ' is assigned to the target together with the saved ShowLabels flag. A file
                ' without labels removes any labels the target had and turns ShowLabels off.
                If CType(oLayer, MapPointLayer).LabelLayer IsNot Nothing Then
                    CType(oMapLayer, MapPointLayer).LabelLayer = CType(oLayer, MapPointLayer).LabelLayer
                    CType(oMapLayer, MapPointLayer).ShowLabels = CType(oLayer, MapPointLayer).ShowLabels
                Else
                    If CType(oMapLayer, MapPointLayer).LabelLayer IsNot Nothing Then CType(oMapLayer, MapPointLayer).LabelLayer = Nothing
                    CType(oMapLayer, MapPointLayer).ShowLabels = False
                End If

            End If
        ElseIf TypeOf oLayer Is MapLineLayer Then

            If TypeOf oMapLayer Is MapLineLayer Then

                ' Same steps as the point branch, applied to line layers.
                CType(CType(oMapLayer, MapLineLayer).Symbology, IDescriptor).CopyProperties(CType(oLayer, MapLineLayer).Symbology)
                CType(CType(oMapLayer, MapLineLayer).Symbolizer, IDescriptor).CopyProperties(CType(oLayer, MapLineLayer).Symbolizer)
                CType(CType(oMapLayer, MapLineLayer).SelectionSymbolizer, IDescriptor).CopyProperties(CType(oLayer, MapLineLayer).SelectionSymbolizer)

                If CType(oLayer, MapLineLayer).LabelLayer IsNot Nothing Then
                    CType(oMapLayer, MapLineLayer).LabelLayer = CType(oLayer, MapLineLayer).LabelLayer
                    CType(oMapLayer, MapLineLayer).ShowLabels = CType(oLayer, MapLineLayer).ShowLabels
                Else
                    If CType(oMapLayer, MapLineLayer).LabelLayer IsNot Nothing Then CType(oMapLayer, MapLineLayer).LabelLayer = Nothing
                    CType(oMapLayer, MapLineLayer).ShowLabels = False
                End If

            End If
        ElseIf TypeOf oLayer Is MapPolygonLayer Then

            If TypeOf oMapLayer Is MapPolygonLayer Then

                ' Same steps as the point branch, applied to polygon layers.
                CType(CType(oMapLayer, MapPolygonLayer).Symbology, IDescriptor).CopyProperties(CType(oLayer, MapPolygonLayer).Symbology)
                CType(CType(oMapLayer, MapPolygonLayer).Symbolizer, IDescriptor).CopyProperties(CType(oLayer, MapPolygonLayer).Symbolizer)
                CType(CType(oMapLayer, MapPolygonLayer).SelectionSymbolizer, IDescriptor).CopyProperties(CType(oLayer, MapPolygonLayer).SelectionSymbolizer)

                If CType(oLayer, MapPolygonLayer).LabelLayer IsNot Nothing Then
                    CType(oMapLayer, MapPolygonLayer).LabelLayer = CType(oLayer, MapPolygonLayer).LabelLayer
                    CType(oMapLayer, MapPolygonLayer).ShowLabels = CType(oLayer, MapPolygonLayer).ShowLabels
                Else
                    If CType(oMapLayer, MapPolygonLayer).LabelLayer IsNot Nothing Then CType(oMapLayer, MapPolygonLayer).LabelLayer = Nothing
                    CType(oMapLayer, MapPolygonLayer).ShowLabels = False
                End If

            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes a point, line or polygon layer as an indented XML file and returns the written path.
    ''' An empty string comes back for an unknown key, any other layer kind, a cancelled dialog, a
    ''' blank name, a file that could not be removed, an empty serialization, or when no file exists
    ''' afterwards. The save dialog remembers its folder under its own setting name, separate from
    ''' the two loading methods.
    ''' </summary>
    Public Function LayerToFile(LayerKey As String, Optional FileName As String = "") As String

        Dim oSerializer As New XmlSerializer()
        Dim oMapLayer As IMapLayer
        Dim sXML As String = ""

        oMapLayer = GetLayerByKey(LayerKey)
        If oMapLayer Is Nothing Then Return ""

        If Not TypeOf oMapLayer Is MapPointLayer AndAlso
            Not TypeOf oMapLayer Is MapLineLayer AndAlso
            TryCast(oMapLayer, MapPolygonLayer) Is Nothing Then Return ""

        If FileName.Trim = "" Then

            'Speichern-Dialog anzeigen
            Using oSaveDialog As New SaveFileDialog()
            With oSaveDialog
                .Filter = "Desktop-GIS Layer-Datei (*.dslx)|*.dslx"
                .FilterIndex = 1

                'Das Verzeichnis laden
                FileName = Reg.Get34uFormSetting(_AppTitle, cRegistryName, "LastSaveLayerFile", "")
                If FileName <> "" Then
                    Dim oFileInfo As New FileInfo(FileName)
                    FileName = oFileInfo.DirectoryName
                End If

                .InitialDirectory = FileName
                .Title = "Layer speichern..."
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.dslx"

                If .ShowDialog(Me) <> DialogResult.OK Then Return ""
                FileName = .FileName
                If FileName = "" Then Return ""
                Reg.Save34uFormSetting(_AppTitle, cRegistryName, "LastSaveLayerFile", FileName)

            End With
            End Using

        End If

        If FileName.Trim = "" Then Return ""

        ' An existing file at the path is deleted before writing, and the method stops with an
        ' empty result if it still exists. Together with the final check, this means a returned
        ' path refers to a file written by this call.
        If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
        If IO.File.Exists(FileName) Then Return ""

        Cursor.Current = Cursors.WaitCursor
        ' The DotSpatial serializer turns the layer into a single XML string. A blank result ends
        ' the method and resets the wait cursor that was just set.
        sXML = oSerializer.Serialize(oMapLayer)
        If sXML.Trim = "" Then
            Cursor.Current = Cursors.Default
            Return ""
        End If

        Dim oXMLDocument As New XmlDocument
        ' The string is loaded into an XmlDocument so that it can be written again through an
        ' XmlWriter whose settings turn indentation on.
        oXMLDocument.LoadXml(sXML)
        oXMLDocument.PreserveWhitespace = True

        Dim oSettings As New XmlWriterSettings
        oSettings.Indent = True
        Using writer As XmlWriter = XmlWriter.Create(FileName, oSettings)
            oXMLDocument.Save(writer)
        End Using

        Cursor.Current = Cursors.Default
        ' The final existence check turns a write that produced no file into the same empty result
        ' as the other failures.
        If Not File.Exists(FileName) Then Return ""
        Return FileName

    End Function

#End Region

#Region " Mapmodus "

    ''' <summary>
    ''' Switches the map into a new interaction mode. The order matters: cut mode first needs a
    ''' selection, listeners may then veto the change through MapModeChanging, and only after that
    ''' is _MapModus stored. The method then sets the map tool and cursor, resets per-mode state,
    ''' adjusts the panels, refreshes the map and buttons, and raises MapModeChanged. A refused
    ''' change leaves every field as it was and raises no MapModeChanged.
    ''' </summary>
    Public Sub SetMapModus(NewMapModus As eMapModus)

        Dim Cancel As Boolean = False

        Select Case NewMapModus
            Case eMapModus.CutSelectedFeatures
                ' A request for cut mode with nothing selected is dropped silently, before
                ' MapModeChanging is raised, so listeners never hear of it.
                If SelectionCountFeatures = 0 Then Exit Sub
            Case Else

        End Select

        ' If Cancel is True after the event, the method returns with the old mode still in force.
        RaiseEvent MapModeChanging(NewMapModus, Cancel)
        If Cancel Then Exit Sub

        _MapModus = NewMapModus

        Select Case _MapModus
            ' Only pan hands mouse handling to the DotSpatial pan tool; every other mode sets
            ' FunctionMode.None.
            Case eMapModus.Pan
                Map.FunctionMode = FunctionMode.Pan
                Map.Cursor = Cursors.Hand
                ' Leaving a drawing mode for pan, zoom or identify stops user drawing, clears the
                ' digitization layer key and drops the edit points.
                _MapUserDrawing = False
                _DigitizationLayerKey = ""
                _MapEditPoints.Clear()
            Case eMapModus.ZoomIn, eMapModus.ZoomOut
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = Cursors.Default
                _MapUserDrawing = False
                _DigitizationLayerKey = ""
                _MapEditPoints.Clear()
            Case eMapModus.Identify
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = Cursors.Arrow
                _MapUserDrawing = False
                _DigitizationLayerKey = ""
                _MapEditPoints.Clear()
            Case eMapModus.SelectFeatures
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = Cursors.Arrow
                ' Selection mode starts from an empty selection with the identify panel closed,
                ' and SetSelectionSymbolizer is called after the clear.
                SelectionClear(True)
                CloseIdentify()
                SetSelectionSymbolizer()
                _MapUserDrawing = False
                _DigitizationLayerKey = ""
                _MapEditPoints.Clear()
            ' The draw and measure modes clear the selection and the collected user points and
            ' turn drawing on. Unlike pan, zoom and identify, they keep _DigitizationLayerKey as
            ' it was.
            Case eMapModus.DrawLine, eMapModus.DrawPoint, eMapModus.DrawPolygon, eMapModus.MeasureLine, eMapModus.MeasurePolygon
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = Cursors.Cross
                SelectionClear(True)
                CloseIdentify()
                _MapUserPoints.Clear()
                _MapUserDrawing = True
                _MapEditPoints.Clear()
            ' Cut mode does not clear the selection, because the guard above lets this branch run
            ' only with at least one selected feature.
            Case eMapModus.CutSelectedFeatures
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = Cursors.Cross
                CloseIdentify()
                _MapUserPoints.Clear()
                _MapUserDrawing = True
                _MapEditPoints.Clear()
            ' Edit mode clears the selection and the user points but leaves _MapEditPoints and
            ' _DigitizationLayerKey untouched.
            Case eMapModus.EditFeature
                Map.FunctionMode = FunctionMode.None
                Map.Cursor = Cursors.Cross
                SelectionClear(True)
                CloseIdentify()
                _MapUserPoints.Clear()
                _MapUserDrawing = True
        End Select

        ' The measure panel is hidden, and its half collapsed, in every mode except the two
        ' measure modes. Those modes leave its visibility as it is. The legend's lower half then
        ' stays open only while the identify panel is shown.
        Select Case _MapModus
            Case eMapModus.MeasureLine, eMapModus.MeasurePolygon
            Case Else
                Me.Map_Measure.Visible = False
                Me.SplitterIdentify.Panel1Collapsed = True
                Me.SplitterLegende.Panel2Collapsed = Me.SplitterIdentify.Panel2Collapsed
        End Select

        ' The map and buttons are refreshed before MapModeChanged fires, so listeners find both
        ' already updated for the new mode.
        RefreshMap(Nothing)
        RefreshButtons()
        RaiseEvent MapModeChanged()

    End Sub

#End Region

End Class
