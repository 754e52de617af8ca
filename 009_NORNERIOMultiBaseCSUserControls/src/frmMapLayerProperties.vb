' Shows the properties of either an overview-map layer or a GMap overlay in a property grid, one
' object at a time. Each constructor and property setter stores one object, clears the other field
' and calls RefreshDesign, which picks whichever field is non-null. Load and save buttons are
' added to the grid's own tool strip and are visible only for an overview layer, which they read
' from or write to XML files while the last chosen path is kept in the registry. OK writes an
' overview layer to the registry, and a MapTypeChanged event from that layer runs RefreshDesign
' again.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.IO
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses

Public Class frmMapLayerProperties

#Region "Members"

    'Registrierungseinträge
    Private Const cRegistryName As String = "UserControls.frmMapLayerProperties"
    ''' <summary>
    ''' Also used as the title of the export result message boxes.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"

    ''' <summary>
    ''' WithEvents, so assigning this field, including through the LayerProperties setter, moves the
    ''' MapTypeChanged handler to the new object.
    ''' </summary>
    Private WithEvents _LayerProperties As clsOverviewMapLayerProperties = Nothing
    Private _LayerPropertiesGMap As clsGMapOverlay = Nothing
    ''' <summary>
    ''' These first instances are placeholders; AddToolStripItems replaces both. The parameterless
    ''' constructor never calls it, so a later property setter then changes the visibility of
    ''' buttons that are in no tool strip.
    ''' </summary>
    Private _ButtonLoad As New ToolStripButton
    Private _ButtonSave As New ToolStripButton

#End Region

#Region "Properties"
    ''' <summary>
    ''' Chooses which attributes RefreshDesign hides. Only the overview-layer constructor sets it;
    ''' otherwise it keeps None_ unless a caller sets it.
    ''' </summary>
    Public Property MapType() As clsEnums.eMapType = clsEnums.eMapType.None_
#End Region

#Region "Public Methods"

    Public Property LayerProperties() As clsOverviewMapLayerProperties
        Get
            Return _LayerProperties
        End Get
        Set(ByVal oLayerProperties As clsOverviewMapLayerProperties)
            ' Clearing the overlay keeps only one object active. RefreshDesign tests
            ' _LayerProperties first, so it would be chosen anyway.
            _LayerPropertiesGMap = Nothing
            _LayerProperties = oLayerProperties
            PropertyGrid.SelectedObject = _LayerProperties
            ' Reads Bezeichnung from the new value, so assigning Nothing fails here.
            Me.Text = "Eigenschaften von " & _LayerProperties.Bezeichnung
            RefreshDesign()
            _ButtonLoad.Visible = True
            _ButtonSave.Visible = True
        End Set
    End Property

    Public Property LayerPropertiesGMap() As clsGMapOverlay
        Get
            Return _LayerPropertiesGMap
        End Get
        Set(ByVal oLayerPropertiesGMap As clsGMapOverlay)
            ' Clearing is required: RefreshDesign tests _LayerProperties first, so without this
            ' the old layer would still be shown instead of the overlay.
            _LayerProperties = Nothing
            _LayerPropertiesGMap = oLayerPropertiesGMap
            PropertyGrid.SelectedObject = _LayerPropertiesGMap
            Me.Text = "Eigenschaften von " & _LayerPropertiesGMap.Caption
            RefreshDesign()
            _ButtonLoad.Visible = False
            _ButtonSave.Visible = False
        End Set
    End Property

#End Region

#Region "Life Time Management"

    Public Sub New(ByVal oLayerProperties As clsOverviewMapLayerProperties, ByVal oMapType As clsEnums.eMapType)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _LayerProperties = oLayerProperties
        _LayerPropertiesGMap = Nothing
        Me.MapType = oMapType
        AddToolStripItems()
        RefreshDesign()
        _ButtonLoad.Visible = True
        _ButtonSave.Visible = True
    End Sub

    Public Sub New(ByVal LayerPropertiesGMap As clsGMapOverlay)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _LayerPropertiesGMap = LayerPropertiesGMap
        _LayerProperties = Nothing
        AddToolStripItems()
        RefreshDesign()
        _ButtonLoad.Visible = False
        _ButtonSave.Visible = False
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Private Sub RefreshDesign()"

    ''' <summary>
    ''' Re-applies the caption, the selected object and, for an overview layer only, the hidden
    ''' attributes; with both fields Nothing it changes nothing.
    ''' </summary>
    Private Sub RefreshDesign()

        If Not _LayerProperties Is Nothing Then
            Me.Text = "Eigenschaften von " & _LayerProperties.Bezeichnung
            Dim colAttributes As List(Of String) = _LayerProperties.HiddenAttributesList(Me.MapType)
            ' The upper bound is Count - 1, so three names give indices 0 to 2 and an empty list
            ' gives a zero-length array that hides nothing.
            Dim Attributes(colAttributes.Count - 1) As String
            For i As Integer = 0 To colAttributes.Count - 1
                Attributes.SetValue(colAttributes(i), i)
            Next

            With PropertyGrid
                .SelectedObject = _LayerProperties
                .HiddenProperties = Attributes
                .Refresh()
            End With
        ElseIf Not _LayerPropertiesGMap Is Nothing Then
            Me.Text = "Eigenschaften von " & _LayerPropertiesGMap.Caption
            With PropertyGrid
                .SelectedObject = _LayerPropertiesGMap
                .Refresh()
            End With
        End If

    End Sub

#End Region

#Region "Private Sub AddToolStripItems()"

    ''' <summary>
    ''' Creates new load and save buttons with their click handlers and appends them, after a
    ''' separator, to the first ToolStrip among the grid's child controls. If the grid has no
    ''' ToolStrip, the buttons are created but never shown.
    ''' </summary>
    Private Sub AddToolStripItems()
        Dim ressources As New clsRessourcen

        '  Images hinzufügen:
        _ButtonLoad = New ToolStripButton
        With _ButtonLoad
            .Name = "cmdLoad"
            .Text = "Eigenschaften laden"
            .Image = ressources.GetImage(eIcons16.oeffnen)
            .Visible = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            AddHandler .Click, AddressOf cmdLoad_Click
        End With


        _ButtonSave = New ToolStripButton
        With _ButtonSave
            .Name = "cmdSave"
            .Text = "Eigenschaften speichern"
            .Image = ressources.GetImage(eIcons16.speichern)
            .Visible = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            AddHandler .Click, AddressOf cmdSave_Click
        End With

        '  Button zur DesignerToolStrip hinzufügen:
        For Each oControl As Control In PropertyGrid.Controls
            Dim oToolStrip As ToolStrip = TryCast(oControl, ToolStrip)
            If oToolStrip IsNot Nothing Then
                oToolStrip.Items.Add(New ToolStripSeparator)
                oToolStrip.Items.Add(_ButtonLoad)
                oToolStrip.Items.Add(_ButtonSave)
                ' Stops after the first tool strip so the buttons are added only once.
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "FormFooter_OKButtonClick() / FormFooter_CancelButtonClick()"


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only an overview layer is written to the registry; edits to a GMap overlay stay on the
    ''' object the grid changed.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If _LayerProperties IsNot Nothing Then
            _LayerProperties.SaveToRegistry()
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

#Region "cmdLoad_Click()"

    Private Sub cmdLoad_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim oRegistry As New clsRegistry
        Using LoadFileDialog As New OpenFileDialog
        Dim XmlPfad As String

        With LoadFileDialog
            .Filter = "XML-Dateien (*.xml)|*.xml"
            .FilterIndex = 1
            ' The stored value is a full file path, so only its folder is used as the start
            ' directory. An empty value leaves InitialDirectory empty.
            XmlPfad = oRegistry.Get34uFormSetting(cAppTitle, cRegistryName, "LastOpenXMLFile", "")
            If XmlPfad <> "" Then
                Dim Datei As New FileInfo(XmlPfad)
                XmlPfad = Datei.DirectoryName
            End If
            .InitialDirectory = XmlPfad
            .Title = "Eigenschaften laden"
            .CheckPathExists = True
            .RestoreDirectory = True
            ' This dialog gets the form as its owner; the save dialog below does not.
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim strDateiname As String
                strDateiname = .FileName
                If strDateiname <> "" Then
                    ' The path is stored before loading, so it is remembered even if LoadFromXML
                    ' fails. With an overlay shown, nothing is loaded but the path is still
                    ' stored.
                    oRegistry.Save34uFormSetting(cAppTitle, cRegistryName, "LastOpenXMLFile", strDateiname)
                    If _LayerProperties IsNot Nothing Then
                        _LayerProperties.LoadFromXML(strDateiname)
                        ' Reselecting and refreshing makes the grid show the values LoadFromXML
                        ' has just replaced.
                        PropertyGrid.SelectedObject = _LayerProperties
                        PropertyGrid.Refresh()
                    End If

                End If
            End If
        End With
        End Using

    End Sub
#End Region

#Region "cmdSave_Click()"

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim oRegistry As New clsRegistry
        Using SaveFileDialog As New SaveFileDialog
        Dim XmlPfad As String = ""

        With SaveFileDialog
            .Filter = "XML-Dateien (*.xml)|*.xml"
            .FilterIndex = 1
            ' Uses its own key, LastSaveXMLFile, so load and save each remember their own folder.
            XmlPfad = oRegistry.Get34uFormSetting(cAppTitle, cRegistryName, "LastSaveXMLFile", "")
            If XmlPfad <> "" Then
                Dim Datei As New FileInfo(XmlPfad)
                XmlPfad = Datei.DirectoryName
            End If
            .InitialDirectory = XmlPfad
            .FileName = ""
            .Title = "Eigenschaften speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            If SaveFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim strDateiname As String
                strDateiname = .FileName
                If strDateiname <> "" Then
                    oRegistry.Save34uFormSetting(cAppTitle, cRegistryName, "LastSaveXMLFile", strDateiname)
                    If _LayerProperties IsNot Nothing Then
                        ' SaveToXML returns whether the export worked, and this chooses the
                        ' information or warning message.
                        If _LayerProperties.SaveToXML(strDateiname) Then
                            MessageBox.Show("Die Eigenschaften wurden exportiert.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Die Eigenschaften konnten nicht exportiert werden.", cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End With
        End Using

    End Sub

#End Region

#Region "_LayerProperties_MapTypeChanged()"

    Private Sub _LayerProperties_MapTypeChanged(ByVal LayerKey As String) Handles _LayerProperties.MapTypeChanged
        ' Re-runs the full refresh; the hidden attribute list still comes from the form's MapType,
        ' not from the layer.
        RefreshDesign()
    End Sub

#End Region

End Class
