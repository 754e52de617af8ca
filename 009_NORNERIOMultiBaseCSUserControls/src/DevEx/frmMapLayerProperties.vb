' A dialog that shows either overview-map layer properties or a map overlay in a property grid,
' and only one of the two is held at a time. Each constructor and property setter stores one
' object, clears the other and calls RefreshDesign, which sets the captions and the grid from
' whichever object is present. The load and save header buttons are created once per constructor
' and shown only in layer-properties mode. OK writes layer properties to the registry before
' closing, and Cancel just closes. Loading and saving XML remember the last chosen file in the
' registry and open the next dialog in that file's folder.
Imports System.IO

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Enums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.Utils.Layout
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList.Nodes

Namespace DevEx
Public Class frmMapLayerProperties
    Inherits frmBase

    ''' <summary>
    ''' Registry section name that, together with cAppTitle, holds the last opened and saved XML
    ''' paths.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmMapLayerProperties"
    Private Const cAppTitle As String = "MultiBaseCS"

    ''' <summary>
    ''' Tag values of the header buttons; Root_CustomButtonClick compares the clicked button's Tag
    ''' against these strings.
    ''' </summary>
    Private Const cKnopfLaden As String = "Laden"
    Private Const cKnopfSpeichern As String = "Speichern"

    ''' <summary>
    ''' Declared WithEvents so that MapTypeChanged from this object triggers RefreshDesign. After
    ''' any constructor or setter, at most one of this field and _LayerPropertiesMap is non-Nothing.
    ''' </summary>
    Private WithEvents _LayerProperties As clsOverviewMapLayerProperties = Nothing
    Private _LayerPropertiesMap As clsMapOverlay = Nothing

    ''' <summary>
    ''' Passed to HiddenAttributesList to choose which properties the grid hides. Setting it alone
    ''' does not refresh the grid; it takes effect on the next RefreshDesign.
    ''' </summary>
    Public Property MapType As clsEnums.eMapType = eMapType.Fundpunktkarte


    ''' <summary>
    ''' The setter clears the overlay first so that RefreshDesign takes the layer-properties branch,
    ''' then shows the load/save buttons.
    ''' </summary>
    Public Property LayerProperties As clsOverviewMapLayerProperties
        Get
            Return _LayerProperties
        End Get
        Set(oProperties As clsOverviewMapLayerProperties)
            _LayerPropertiesMap = Nothing
            _LayerProperties = oProperties
            RefreshDesign()
            KopfschaltflaechenSichtbar(True)
        End Set
    End Property


    ''' <summary>
    ''' The setter switches to overlay mode and hides the load/save buttons, because
    ''' EigenschaftenLaden and EigenschaftenSpeichern only act on _LayerProperties.
    ''' </summary>
    Public Property LayerPropertiesMap As clsMapOverlay
        Get
            Return _LayerPropertiesMap
        End Get
        Set(LayerPropertiesOverlay As clsMapOverlay)
            _LayerProperties = Nothing
            _LayerPropertiesMap = LayerPropertiesOverlay
            RefreshDesign()
            KopfschaltflaechenSichtbar(False)
        End Set
    End Property


    ''' <summary>
    ''' The buttons must be created before KopfschaltflaechenSichtbar toggles them. MapType is
    ''' assigned before RefreshDesign so that the hidden list is built for the requested map type.
    ''' </summary>
    Public Sub New(oLayerProperties As clsOverviewMapLayerProperties, oMapType As clsEnums.eMapType)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        KopfschaltflaechenAnlegen()
        _LayerProperties = oLayerProperties
        _LayerPropertiesMap = Nothing
        MapType = oMapType
        RefreshDesign()
        KopfschaltflaechenSichtbar(True)
    End Sub


    Public Sub New(LayerPropertiesMap As clsMapOverlay)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        KopfschaltflaechenAnlegen()
        _LayerPropertiesMap = LayerPropertiesMap
        _LayerProperties = Nothing
        RefreshDesign()
        KopfschaltflaechenSichtbar(False)
    End Sub


    ''' <summary>
    ''' Leaves both objects Nothing, so the grid stays empty until one of the properties is set. The
    ''' buttons keep their created visibility.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        KopfschaltflaechenAnlegen()
    End Sub


    ''' <summary>
    ''' Adds two push buttons to the Root group header, identified by their Tag constants. Each call
    ''' adds another pair, so it runs once per constructor.
    ''' </summary>
    Private Sub KopfschaltflaechenAnlegen()
        Dim Farbsatz As New clsRessourcen
        Dim ImageButtonLaden As New ButtonsPanelControl.ButtonImageOptions With {.Image = Farbsatz.GetImage(eIcons16.Laufwerk)}
        Dim ImageButtonSpeichern As New ButtonsPanelControl.ButtonImageOptions With {.Image = Farbsatz.GetImage(eIcons16.Diskette)}

        Root.CustomHeaderButtons.Add(New GroupBoxButton("", True, ImageButtonLaden, ButtonStyle.PushButton,
                                                        "Eigenschaften aus einer XML-Datei laden", -1, True, Nothing,
                                                        True, False, True, cKnopfLaden, -1))
        Root.CustomHeaderButtons.Add(New GroupBoxButton("", True, ImageButtonSpeichern, ButtonStyle.PushButton,
                                                        "Eigenschaften in eine XML-Datei speichern", -1, True,
                                                        Nothing, True, False, True, cKnopfSpeichern, -1))
    End Sub


    ''' <summary>
    ''' Only header buttons that are GroupBoxButton instances are toggled; any other IBaseButton is
    ''' skipped.
    ''' </summary>
    Private Sub KopfschaltflaechenSichtbar(Sichtbar As Boolean)
        For Each GalleryButton As IBaseButton In Root.CustomHeaderButtons
            Dim CheckButton As GroupBoxButton = TryCast(GalleryButton, GroupBoxButton)
            If CheckButton IsNot Nothing Then CheckButton.Visible = Sichtbar
        Next
    End Sub


    ''' <summary>
    ''' Clicks on buttons of another type, or with a Tag that matches neither constant, do nothing.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        Dim CheckButton As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
        If CheckButton Is Nothing Then Return

        Select Case TryCast(CheckButton.Tag, String)
            Case cKnopfLaden
                EigenschaftenLaden()

            Case cKnopfSpeichern
                EigenschaftenSpeichern()

        End Select
    End Sub


    ''' <summary>
    ''' The grid object is deselected, the hidden list replaced and the object selected again, so
    ''' the grid rebuilds its rows with the current list. If both fields are Nothing, the form is
    ''' left unchanged.
    ''' </summary>
    Private Sub RefreshDesign()
        If _LayerProperties IsNot Nothing Then
            Text = "Eigenschaften von " & _LayerProperties.Bezeichnung
            Root.Text = Beschriftung.Wortgetreu(_LayerProperties.Bezeichnung)

            With PropertyGrid
                .SelectedObject = Nothing
                .HiddenProperties = _LayerProperties.HiddenAttributesList(MapType).ToArray
                .SelectedObject = _LayerProperties
            End With

        ElseIf _LayerPropertiesMap IsNot Nothing Then
            Text = "Eigenschaften von " & _LayerPropertiesMap.Caption
            Root.Text = Beschriftung.Wortgetreu(_LayerPropertiesMap.Caption)

            With PropertyGrid
                .SelectedObject = Nothing
                ' Overlays show every property, and no hidden list applies.
                .HiddenProperties = Nothing
                .SelectedObject = _LayerPropertiesMap
            End With

        End If
    End Sub


    ''' <summary>
    ''' Re-selects the object so that the grid reflects the change. The hidden list is still
    ''' computed from this form's MapType, not from the event's key.
    ''' </summary>
    Private Sub _LayerProperties_MapTypeChanged(LayerKey As String) Handles _LayerProperties.MapTypeChanged
        RefreshDesign()
    End Sub


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Only layer properties are persisted here. Overlay edits made through the grid are not
        ' saved by this handler.
        If _LayerProperties IsNot Nothing Then _LayerProperties.SaveToRegistry()

        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub EigenschaftenLaden()
        Dim oRegistry As New clsRegistry
        Dim XMLFileDialog As New OpenFileDialog
        Dim DefaultDirectory As String

        Using XMLFileDialog
        With XMLFileDialog
            .Filter = "XML-Dateien (*.xml)|*.xml"
            .FilterIndex = 1

            ' A stored path such as C:\Daten\a.xml yields the initial folder C:\Daten. An empty
            ' stored value leaves InitialDirectory empty, so the dialog uses its own default.
            DefaultDirectory = oRegistry.Get34uFormSetting(cAppTitle, cRegistryName, "LastOpenXMLFile", "")
            If DefaultDirectory <> "" Then
                Dim oFileInfo As New System.IO.FileInfo(DefaultDirectory)
                DefaultDirectory = oFileInfo.DirectoryName
            End If
            .InitialDirectory = DefaultDirectory

            .Title = "Eigenschaften laden"
            .CheckPathExists = True
            .RestoreDirectory = True

            ' Leaving inside Using still disposes the dialog. The path is stored before any load
            ' attempt, so it is remembered even when loading fails.
            If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
            DefaultDirectory = .FileName
            If DefaultDirectory = "" Then Exit Sub

            oRegistry.Save34uFormSetting(cAppTitle, cRegistryName, "LastOpenXMLFile", DefaultDirectory)
        End With
        End Using

        ' In overlay mode the chosen path is recorded but nothing is loaded.
        If _LayerProperties IsNot Nothing Then
            If Not _LayerProperties.LoadFromXML(DefaultDirectory) Then
                clsTaskDialog.ZeigeMeldung(Me, "Keine gültige XML-Datei",
                                           "Die Eigenschaften konnten nicht geladen werden." &
                                           " Die Datei ist keine gültige XML-Datei.",
                                           cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
                ' On failure the grid is not refreshed, so it keeps showing the current values.
                Exit Sub
            End If
            RefreshDesign()
        End If
    End Sub


    Private Sub EigenschaftenSpeichern()
        Dim oRegistry As New clsRegistry
        Dim XMLFileDialog As New SaveFileDialog
        Dim DefaultDirectory As String

        Using XMLFileDialog
        With XMLFileDialog
            .Filter = "XML-Dateien (*.xml)|*.xml"
            .FilterIndex = 1

            ' Uses a key separate from loading, so the load folder and the save folder are
            ' remembered independently.
            DefaultDirectory = oRegistry.Get34uFormSetting(cAppTitle, cRegistryName, "LastSaveXMLFile", "")
            If DefaultDirectory <> "" Then
                Dim oFileInfo As New System.IO.FileInfo(DefaultDirectory)
                DefaultDirectory = oFileInfo.DirectoryName
            End If
            .InitialDirectory = DefaultDirectory

            ' An empty name means the dialog never pre-fills the last saved file name.
            .FileName = ""

            .Title = "Eigenschaften speichern"
            .CheckPathExists = True
            .RestoreDirectory = True

            If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
            DefaultDirectory = .FileName
            If DefaultDirectory = "" Then Exit Sub

            oRegistry.Save34uFormSetting(cAppTitle, cRegistryName, "LastSaveXMLFile", DefaultDirectory)
        End With
        End Using

        ' Success and failure each get their own message; overlay mode reports nothing.
        If _LayerProperties IsNot Nothing Then
            If _LayerProperties.SaveToXML(DefaultDirectory) Then
                clsTaskDialog.ZeigeMeldung(Me, "Eigenschaften exportiert", "Die Eigenschaften wurden exportiert.",
                                           cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information,
                                           MessageBoxDefaultButton.Button1)
            Else
                clsTaskDialog.ZeigeMeldung(Me, "Eigenschaften nicht exportiert",
                                           "Die Eigenschaften konnten nicht exportiert werden.",
                                           cAppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning,
                                           MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

End Class
End Namespace
